' Collects the payment details for a sale and prints its invoice. MostrarDataGridCaja passes the
' sale total, till, currency, customer and four shared payment tables (forms of payment, cheques,
' cards, credit notes) to a VentasFormaCobro dialog. When cmdGrabar is enabled and the dialog
' returns OK, it reads back the edited tables, the change and the collected amount. The MakeTable
' methods create those four tables empty, each keyed on a Linea column, and CargarFormacobro
' replaces them with rows loaded for the sale number in TextBox1. Impfactura prints that same sale
' through a Crystal report.
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the payment dialog for the current sale. The dialog is built fresh on each call and
    ''' seeded from this form's controls and module fields, so every value it needs must be set
    ''' before ShowDialog.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try

            ' An empty or zero total stops here, before any dialog is built, and focus goes back
            ' to TextBox9.
            If TxtMoneda12.Text = "" Then
                TextBox9.Focus()
                Exit Sub
            End If

            ' CDec throws on text that is not numeric; the Catch below then shows the exception
            ' instead of opening the dialog.
            If CDec(TxtMoneda12.Text) = 0 Then
                TextBox9.Focus()
                Exit Sub
            End If

            ' totalventa is read from TxtMonedaBase, not from the displayed Text that is passed as
            ' importeTotal further down.
            totalventa = CDec(TxtMoneda12.TxtMonedaBase)
            Dim frmVentasFormaCobro As New VentasFormaCobro

            frmVentasFormaCobro.Label40.Text = NumeroCaja
            frmVentasFormaCobro.Label41.Text = DesCobrador
            frmVentasFormaCobro.canDecimales = canDecimales
            'PASO EL CODIGO DE VENTAS
            frmVentasFormaCobro.CodigoVenta = Val(TextBox1.Text)
            frmVentasFormaCobro.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
            'PASO LOS IMPORTES


            frmVentasFormaCobro.importeTotal = CDec(TxtMoneda12.Text)

            frmVentasFormaCobro.NumMoneda = TextBox6.Text.Trim
            frmVentasFormaCobro.Label75.Text = TxtMoneda12.Text

            'PASO LA FECHA DE VENTAS
            frmVentasFormaCobro.Fecha1.Text = TextBox5.Text.Trim

            'PASO EL PROVEEDOR
            frmVentasFormaCobro.DesProveedor = Label19.Text.Trim
            frmVentasFormaCobro.CodProveedor = Val(TextBox2.Tag)

            frmVentasFormaCobro.TextBox1.Text = NumeroCaja
            frmVentasFormaCobro.TextBox1.Tag = NumCaja

            Dim prueba = dtFormaCobro.Rows.Count


            ' The same dtFormaCobro reference is given to both detFormaCobro and
            ' detFormaCobroDatos.
            frmVentasFormaCobro.detFormaCobro = dtFormaCobro
            frmVentasFormaCobro.detFormaCobroDatos = dtFormaCobro
            frmVentasFormaCobro.detChequeDatos = dtCheque
            frmVentasFormaCobro.detNotaCreditoDatos = dtNotaCredito
            frmVentasFormaCobro.detTarjetaDatos = dtTarjeta

            ' An enabled cmdGrabar selects the editing path (modificar = 1), where results are
            ' read back. Otherwise the dialog opens with modificar = 0, its result is ignored, and
            ' no table is replaced.
            If cmdGrabar.Enabled = True Then
                frmVentasFormaCobro.modificar = 1
                If frmVentasFormaCobro.ShowDialog = Windows.Forms.DialogResult.OK Then

                    ' Results are taken only on OK. On cancel, the payment tables, vuelto and the
                    ' collected totals keep their previous values.
                    dtFormaCobro = frmVentasFormaCobro.detFormaCobro
                    Dim contar = dtFormaCobro.Rows.Count
                    dtCheque = frmVentasFormaCobro.dtCheque
                    dtTarjeta = frmVentasFormaCobro.dtTarjeta
                    dtNotaCredito = frmVentasFormaCobro.dtNotaCredito
                    ' vuelto and totalcobrado2 keep the labels' trimmed text. totalcobrado
                    ' converts the same Label74 text with CDec, which throws if the label is not
                    ' numeric.
                    vuelto = frmVentasFormaCobro.Label73.Text.Trim
                    totalcobrado = CDec(frmVentasFormaCobro.Label74.Text.Trim)
                    totalcobrado2 = frmVentasFormaCobro.Label74.Text.Trim
                End If
                ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
                ' disposed here explicitly after its values have been read.
                frmVentasFormaCobro.Dispose()

                cmdGrabar.Focus()
            Else
                frmVentasFormaCobro.modificar = 0
                frmVentasFormaCobro.ShowDialog()
                frmVentasFormaCobro.Dispose()

                cmdNuevo.Focus()

            End If


        Catch ex As Exception
            ' Any failure, including the CDec conversions above, is shown as the full exception
            ' text, and the method then ends.
            MsgBox(ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Builds an empty payment-lines table that replaces any previous dtFormaCobro. Cotizacion1,
    ''' Cotizacion2 and Importe are strings, so numeric work on them needs conversion.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()

        Dim contraints(1) As DataColumn

        Dim Col_Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim Col_CodFormaCobro As DataColumn = New DataColumn("CodForCobro", GetType(System.Int32))
        Dim Col_FormaCobro As DataColumn = New DataColumn("FormaCobro", GetType(System.String))
        Dim Col_CodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(System.Int32))
        Dim Col_Moneda As DataColumn = New DataColumn("Moneda", GetType(System.String))
        Dim col_cotizacion1 As DataColumn = New DataColumn("Cotizacion1", GetType(System.String))
        Dim col_cotizacion2 As DataColumn = New DataColumn("Cotizacion2", GetType(System.String))
        Dim col_mporte As DataColumn = New DataColumn("Importe", GetType(System.String))

        dtFormaCobro.Columns.Add(Col_Linea)
        ' Making Linea the primary key means adding a row whose Linea already exists raises a
        ' constraint error.
        contraints(0) = Col_Linea
        dtFormaCobro.PrimaryKey = contraints
        dtFormaCobro.Columns.Add(Col_CodFormaCobro)
        dtFormaCobro.Columns.Add(Col_FormaCobro)
        dtFormaCobro.Columns.Add(Col_CodMoneda)
        dtFormaCobro.Columns.Add(Col_Moneda)
        dtFormaCobro.Columns.Add(col_cotizacion1)
        dtFormaCobro.Columns.Add(col_cotizacion2)
        dtFormaCobro.Columns.Add(col_mporte)

    End Sub

    ''' <summary>
    ''' Builds an empty cheque table keyed on Linea. Vencimiento holds the due date as text, not as
    ''' a Date column.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim contraints(1) As DataColumn

        Dim Col_Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim Col_CodBanco As DataColumn = New DataColumn("CodBanco", GetType(System.Int32))
        Dim Col_Banco As DataColumn = New DataColumn("Banco", GetType(System.String))
        Dim Col_NumeroCheque As DataColumn = New DataColumn("Numero", GetType(System.String))
        Dim col_CodEstado As DataColumn = New DataColumn("CodEstado", GetType(System.Int32))
        Dim col_Librador As DataColumn = New DataColumn("Librador", GetType(System.String))
        Dim col_Fecha As DataColumn = New DataColumn("Vencimiento", GetType(System.String))

        dtCheque.Columns.Add(Col_Linea)
        contraints(0) = Col_Linea
        dtCheque.PrimaryKey = contraints
        dtCheque.Columns.Add(Col_CodBanco)
        dtCheque.Columns.Add(Col_Banco)
        dtCheque.Columns.Add(Col_NumeroCheque)
        dtCheque.Columns.Add(col_CodEstado)
        dtCheque.Columns.Add(col_Librador)
        dtCheque.Columns.Add(col_Fecha)

    End Sub

    ''' <summary>
    ''' Builds an empty card table keyed on Linea. It holds the card code, number, type and a
    ''' separate Numero string.
    ''' </summary>
    Private Sub MakeTableTarjeta()

        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        Dim contraints(1) As DataColumn

        Dim Col_Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim Col_CodTarjeta As DataColumn = New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim Col_NumTarjeta As DataColumn = New DataColumn("NumTarjeta", GetType(System.String))
        Dim Col_TipoTarjeta As DataColumn = New DataColumn("TipoTarjeta", GetType(System.String))
        Dim Col_Numero As DataColumn = New DataColumn("Numero", GetType(System.String))

        dtTarjeta.Columns.Add(Col_Linea)
        contraints(0) = Col_Linea
        dtTarjeta.PrimaryKey = contraints
        dtTarjeta.Columns.Add(Col_CodTarjeta)
        dtTarjeta.Columns.Add(Col_NumTarjeta)
        dtTarjeta.Columns.Add(Col_TipoTarjeta)
        dtTarjeta.Columns.Add(Col_Numero)

    End Sub

    ''' <summary>
    ''' Builds an empty credit-note table keyed on Linea, with only the note number as text.
    ''' </summary>
    Private Sub MakeTableNotaCredito()

        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim contraints(1) As DataColumn

        Dim Col_Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim Col_Nota As DataColumn = New DataColumn("Numero", GetType(System.String))

        dtNotaCredito.Columns.Add(Col_Linea)
        contraints(0) = Col_Linea
        dtNotaCredito.PrimaryKey = contraints
        dtNotaCredito.Columns.Add(Col_Nota)

    End Sub

    Private Sub TxtMoneda12_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda12.TextChanged

    End Sub

    Private Sub TextBox24_TextChanged(sender As Object, e As EventArgs) Handles TextBox24.TextChanged

    End Sub

    Private Sub TextBox26_TextChanged(sender As Object, e As EventArgs) Handles TextBox26.TextChanged

    End Sub


    ''' <summary>
    ''' Replaces all four payment tables with those returned for the sale number. Val gives 0 for
    ''' text that is not numeric, so that case queries sale 0.
    ''' </summary>
    Private Sub CargarFormacobro()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))
    End Sub

    Private Sub Txtcobrado_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Loads the report file named by nombrereport and fills it for this sale and the company and
    ''' branch codes. It then prints every page on the printer named by nomImpresora.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)

        Dim Ruta As String
        Dim RutaI As String
        Dim c As New Funcion.Sistema
        Dim Informe As New SentInformes.Informes

        Ruta = c.AppPath(False) ' Ruta de la Aplicacion
        Try
            Dim UltimosTres As String
            ' Strips a trailing "bin" folder. For example, "C:\App\bin" ends in "bin", and
            ' removing four characters gives "C:\App". A path shorter than three characters makes
            ' Substring throw, and this Try has no Catch, so the error still propagates.
            UltimosTres = Ruta.Substring(Ruta.Length - 3, 3)
            If UltimosTres = "bin" Then
                Ruta = Ruta.Substring(0, Ruta.Length - 4)
            End If
        Finally
        End Try

        RutaI = Ruta
        ' The report is expected beside the application folder as nombrereport plus ".rpt".
        RutaI = RutaI & "\" & nombrereport & ".rpt"

        Dim Reporte1 As New ReportDocument

        Reporte1.Load(RutaI)

        ' Ruta now points at DsInforme.xsd. That schema path is what the data builder receives,
        ' not the folder.
        Ruta += "\DsInforme.xsd"

        ' CLng throws on a sale number that is not numeric, unlike the Val calls used elsewhere in
        ' this form.
        Reporte1.SetDataSource(Informe.impFacturaNuevoFormatoContinuo_NUEVO(Ruta, EmpCodigo, SucCodigo, CLng(TextBox1.Text), canDecimales, cantidadLineas))

        Reporte1.PrintOptions.PrinterName = nomImpresora

        ' Start and end page 0 send all pages to the printer. Close and Dispose then release the
        ' loaded report.
        Reporte1.PrintToPrinter(0, False, 0, 0)
        Reporte1.Close()
        Reporte1.Dispose()

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace
