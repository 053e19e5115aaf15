' Manages the payment methods of a debit-note form and prints its voucher. MostrarDataGridCaja
' opens a VentasFormaCobro dialog seeded with the total and four detail tables (payment lines,
' cheques, cards, credit notes). When the record is editable and the dialog returns OK, it takes
' back the edited tables, the change and the amount collected. The MakeTable methods build empty
' versions of those tables, while CargarFormacobro replaces them with stored data for the voucher
' number in TextBox1. Imprimir confirms with the user, resolves a printer and prints a ticket
' using the change and collected text captured from the dialog; Impfactura and Impfactura_ANTES
' print a Crystal Reports file found beside the application folder.
Imports SentVentas
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns focus to TxtMoneda32 without opening the dialog when the total is blank or zero;
    ''' non-numeric text makes CDec throw, which the Catch shows in a message box.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try
            If TxtMoneda51.Text = "" Then
                TxtMoneda32.Focus()
                Exit Sub
            End If

            If CDec(TxtMoneda51.Text) = 0 Then
                TxtMoneda32.Focus()
                Exit Sub
            End If

            ' totalventa comes from the control's TxtMonedaBase property, whereas the dialog's
            ' importeTotal and Label75 use its Text.
            totalventa = CDec(TxtMoneda51.TxtMonedaBase)

            Dim vf As New VentasFormaCobro

            vf.Label40.Text = 1 'MONEDA
            vf.Label41.Text = "GENERICO"
            vf.canDecimales = canDecimales
            vf.CodigoVenta = Val(TextBox1.Text)
            vf.TxtMonedaC1.Text = 1D     'TIPO DE COTIZACION
            vf.importeTotal = CDec(TxtMoneda51.Text)
            vf.NumMoneda = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, EmpCodigo)
            vf.Label75.Text = TxtMoneda51.Text  'IMPORTE

            vf.Fecha1.Text = Fecha1.FechaCadena

            vf.DesProveedor = Label19.Text.Trim
            vf.CodProveedor = Val(TextBox2.Tag)
            vf.TextBox1.Text = 1
            vf.TextBox1.Tag = 1

            ' Indexes are zero-based, so these are the third and fourth tab pages.
            vf.TabControl1.TabPages(2).Hide()
            vf.TabControl1.TabPages(3).Hide()

            ' Only one preset letter is passed; if none of the three radio buttons is checked,
            ' FormaDePagoPredeterminada is left untouched.
            If RadioButton6.Checked Then
                vf.FormaDePagoPredeterminada = "C"
            ElseIf rbDeposito.Checked Then
                vf.FormaDePagoPredeterminada = "D"
            ElseIf RadioButton5.Checked Then
                vf.FormaDePagoPredeterminada = "E"
            End If

            Dim cantidad_de_formas As Object = dtFormaCobro.Rows.Count

            vf.detFormaCobro = dtFormaCobro
            vf.detFormaCobroDatos = dtFormaCobro
            vf.detChequeDatos = dtCheque
            vf.detNotaCreditoDatos = dtNotaCredito
            vf.detTarjetaDatos = dtTarjeta

            ' An enabled cmdGrabar selects edit mode: the dialog runs with modificar = 1 and its
            ' tables and totals are copied back only on OK. Otherwise it runs read-only, its
            ' result is ignored and focus moves to cmdNuevo.
            If cmdGrabar.Enabled = True Then
                vf.modificar = 1
                Principal._FORCOBRO = 1
                If vf.ShowDialog = Windows.Forms.DialogResult.OK Then

                    dtFormaCobro = vf.detFormaCobro

                    Dim lll As Object = dtFormaCobro.Rows.Count

                    dtCheque = vf.dtCheque

                    dtTarjeta = vf.dtTarjeta

                    dtNotaCredito = vf.dtNotaCredito

                    'EL VUELTO
                    vuelto = vf.Label73.Text.Trim
                    ' The collected amount is kept twice: as a decimal, and as the raw label text
                    ' that Imprimir passes to the ticket together with vuelto. An empty label
                    ' makes CDec throw into the Catch.
                    totalcobrado = CDec(vf.Label74.Text.Trim)
                    totalcobrado2 = vf.Label74.Text.Trim

                End If
                vf.Dispose()

                cmdGrabar.Focus()

            Else
                vf.modificar = 0
                vf.ShowDialog()
                vf.Dispose()

                cmdNuevo.Focus()

            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Builds an empty payment-line table keyed on Linea, so adding two rows with the same Linea
    ''' raises a constraint error. The column names, not the local variable names, are what other
    ''' code reads.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()
        Dim PrimKey(1) As DataColumn

        Dim LineaColumn As New DataColumn("Linea", GetType(Int32))
        Dim CodBanco As New DataColumn("CodForCobro", GetType(Int32))
        Dim Banco As New DataColumn("FormaCobro", GetType(String))
        Dim Numero As New DataColumn("CodMoneda", GetType(Int32))
        Dim Marca As New DataColumn("Moneda", GetType(String))
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(String))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(String))

        ' The key column must belong to the table before it can be assigned as PrimaryKey, which
        ' is why it is added first.
        dtFormaCobro.Columns.Add(LineaColumn)
        PrimKey(0) = LineaColumn
        dtFormaCobro.PrimaryKey = PrimKey
        dtFormaCobro.Columns.Add(CodBanco)
        dtFormaCobro.Columns.Add(Banco)
        dtFormaCobro.Columns.Add(Numero)
        dtFormaCobro.Columns.Add(Marca)
        dtFormaCobro.Columns.Add(Cotizacion1)
        dtFormaCobro.Columns.Add(Cotizacion2)
        dtFormaCobro.Columns.Add(Importe)

    End Sub

    ''' <summary>
    ''' Builds the empty cheque table keyed on Linea; the due date is stored as text, not as a date.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim PrimKey(1) As DataColumn

        Dim LineaColumn As New DataColumn("Linea", GetType(Int32))
        Dim CodBanco As New DataColumn("CodBanco", GetType(Int32))
        Dim Banco As New DataColumn("Banco", GetType(String))
        Dim Numero As New DataColumn("Numero", GetType(String))
        Dim Marca As New DataColumn("CodEstado", GetType(Int32))
        Dim Cotizacion1 As New DataColumn("Librador", GetType(String))
        Dim Cotizacion2 As New DataColumn("Vencimiento", GetType(String))

        dtCheque.Columns.Add(LineaColumn)
        PrimKey(0) = LineaColumn
        dtCheque.PrimaryKey = PrimKey
        dtCheque.Columns.Add(CodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(Marca)
        dtCheque.Columns.Add(Cotizacion1)
        dtCheque.Columns.Add(Cotizacion2)

    End Sub

    ''' <summary>
    ''' Builds the empty card table keyed on Linea, with the card number and type held as text.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim PrimKey(1) As DataColumn

        Dim LineaColumn As New DataColumn("Linea", GetType(Int32))
        Dim CodTarjeta As New DataColumn("CodTarjeta", GetType(Int32))
        Dim NumTarjeta As New DataColumn("NumTarjeta", GetType(String))
        Dim TipoTarjeta As New DataColumn("TipoTarjeta", GetType(String))
        Dim Numero As New DataColumn("Numero", GetType(String))

        dtTarjeta.Columns.Add(LineaColumn)
        PrimKey(0) = LineaColumn
        dtTarjeta.PrimaryKey = PrimKey
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(NumTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)

    End Sub

    ''' <summary>
    ''' Builds the empty credit-note table, holding only a Linea key and the note number.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim PrimKey(1) As DataColumn

        Dim LineaColumn As New DataColumn("Linea", GetType(Int32))
        Dim Numero As New DataColumn("Numero", GetType(String))

        dtNotaCredito.Columns.Add(LineaColumn)
        PrimKey(0) = LineaColumn
        dtNotaCredito.PrimaryKey = PrimKey
        dtNotaCredito.Columns.Add(Numero)

    End Sub

    ''' <summary>
    ''' Replaces all four tables with the rows stored for the voucher in TextBox1; Val yields 0 when
    ''' that text is not numeric.
    ''' </summary>
    Private Sub CargarFormacobro()

        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))

    End Sub

    ''' <summary>
    ''' Prints only after a Yes in frmMensaje. While no printer name is known, each OK looks the
    ''' name up and checks it with PrintDocument; an invalid or empty result resets it to "" so the
    ''' prompt repeats, and Cancel leaves the loop.
    ''' </summary>
    Private Sub Imprimir()
        Dim mensaje As New frmMensaje
        mensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        mensaje.ShowDialog()

        If mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            While nomImpresora = ""
                Me.Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' The lookup key is a condition on branch and voucher type ending in "AND IP",
                    ' so IpMaquina is compared against the IP column for this machine.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    Dim pd As New PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If pd.PrinterSettings.IsValid = False Then
                        Me.Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If

                    pd.Dispose()

                Else
                    Exit While
                End If

            End While

            If nomImpresora = "" Then
                Me.Mensaje("Comprobante no impreso")

            Else
                ' The collector name and the ticket port are resolved just before printing; the
                ' ticket receives vuelto and totalcobrado2 as set by the last accepted payment
                ' dialog.
                Dim NomCobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket
                informe.ImprimirTicket_NUEVO(nomImpresora, CLng(Me.TextBox1.Text), SucCodigo, NomCobrador, canDecimales, EmpCodigo, vuelto, totalcobrado2, puerto, NroTimbrado, FechaValidez, "")
            End If

        End If
        mensaje.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the report named by nombrereport and prints one copy. It asks about per-unit printing
    ''' and chooses the invoice or ticket layout from the form's Tag.
    ''' </summary>
    Public Sub Impfactura_ANTES(ByVal nomImpresora As String)

        Dim path, rutarpt As String

        Dim sistema As New Funcion.Sistema

        Dim informe As New SentInformes.Informes

        Dim index As Integer

        Dim imprimirUnidad As Boolean = False

        path = sistema.AppPath(False)

        Dim objreport As ReportDocument
        Dim appP As String
        Try
            ' When the application path ends in "bin", the last four characters are dropped; for
            ' example "C:\App\bin" becomes "C:\App", so the .rpt and .xsd are read from the parent
            ' folder.
            appP = path.Substring(path.Length - 3, 3)
            If appP = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally

        End Try

        rutarpt = path
        rutarpt = rutarpt & "\" & Me.nombrereport & ".rpt"

        objreport = New ReportDocument
        objreport.Load(rutarpt)

        ' path is reused from here on as the schema file handed to the data builders.
        path = path & "\DsInforme.xsd"

        ' The question is asked at most once: at the first product whose OPCIONIMPRIMIR check
        ' returns more than zero, the loop exits whatever the answer.
        For index = 0 To Me.detVentas.Rows.Count - 1
            If funcion.Validar_Tabla("OPCIONIMPRIMIR", "PRODUCTOS", "CODPRODUCTO", Me.detVentas.Rows(index).Item("CodProducto"), EmpCodigo) > 0 Then
                If MessageBox.Show("Desea imprimir por UNIDAD?", "Facturación", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    imprimirUnidad = True
                End If
                Exit For
            End If
        Next index

        ' A Tag of 1 selects the invoice layout with cantidadLineas; any other value selects the
        ' ticket, which is the only layout that receives imprimirUnidad.
        If Me.Tag = 1 Then
            objreport.SetDataSource(informe.impFacturaNuevoFormato(path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(Me.TextBox1.Text), Me.canDecimales, Me.cantidadLineas))

        Else
            objreport.SetDataSource(informe.impTICKET(path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(Me.TextBox1.Text), Me.canDecimales, imprimirUnidad))
        End If


        objreport.PrintOptions.PrinterName = nomImpresora
        ' One uncollated copy; start and end pages of 0 print the whole report.
        objreport.PrintToPrinter(1, False, 0, 0)
        objreport.Close()
        objreport.Dispose()


    End Sub

    ''' <summary>
    ''' Resolves the report and schema the same way as Impfactura_ANTES, but always uses the
    ''' continuous invoice data with no per-unit prompt.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)

        Dim path, rutarpt As String

        Dim sistema As New Funcion.Sistema

        Dim informe As New SentInformes.Informes

        path = sistema.AppPath(False)

        Dim objreport As ReportDocument

        Try

            Dim appP As String = path.Substring(path.Length - 3, 3)
            If appP = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If

        Finally

        End Try


        rutarpt = path
        rutarpt = rutarpt & "\" & Me.nombrereport & ".rpt"

        objreport = New ReportDocument
        objreport.Load(rutarpt)

        path = path & "\DsInforme.xsd"

        objreport.SetDataSource(informe.impFacturaNuevoFormatoContinuo_NUEVO(path, EmpCodigo, SucCodigo, CLng(Me.TextBox1.Text), Me.canDecimales, Me.cantidadLineas))

        objreport.PrintOptions.PrinterName = nomImpresora
        ' Unlike Impfactura_ANTES, this call passes 0 as the copy count.
        objreport.PrintToPrinter(0, False, 0, 0)
        objreport.Close()
        objreport.Dispose()


    End Sub

End Class
End Namespace
