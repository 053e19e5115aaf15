' Gathers the payment breakdown for a debit voucher and prints the voucher. MostrarDataGridCaja
' passes the voucher total and four detail tables (payment lines, cheques, credit notes, cards) to
' a VentasFormaCobro dialog. When saving is enabled, it takes back the edited tables plus the
' change and collected amounts. The MakeTable methods build empty versions of those tables, each
' keyed on Linea, and CargarFormacobro replaces them with rows loaded for the voucher code in
' TextBox1. Imprimir confirms, resolves a printer and sends a ticket using the amounts captured by
' the dialog. Impfactura and Impfactura_ANTES print a Crystal report found beside the application
' folder.
Imports System.Drawing.Printing
Imports Funcion

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    Private Sub MostrarDataGridCaja()
        Try
            ' The empty-text check must come before CDec, because CDec("") throws. An empty or
            ' zero total sends focus to TextBox9 and opens no dialog.
            If TxtMoneda12.Text = "" Then
                TextBox9.Focus()
                Exit Sub
            End If
            If CDec(TxtMoneda12.Text) = 0 Then
                TextBox9.Focus()
                Exit Sub
            End If
            ' totalventa is set before the dialog opens, so it is updated even if the user later
            ' cancels.
            totalventa = TxtMoneda12.TxtMonedaBase
            Dim f As New VentasFormaCobro
            f.Label40.Text = NumeroCaja
            f.Label41.Text = DesCobrador
            f.canDecimales = canDecimales
            f.CodigoVenta = Val(TextBox1.Text)
            f.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)

            f.importeTotal = CDec(TxtMoneda12.Text)
            f.NumMoneda = TextBox6.Text.Trim
            f.Label75.Text = TxtMoneda12.Text
            f.Fecha1.Text = TextBox5.Text.Trim
            f.DesProveedor = Label19.Text.Trim
            f.CodProveedor = Val(TextBox2.Tag)
            f.TextBox1.Text = NumeroCaja
            f.TextBox1.Tag = NumCaja

            f.TabControl1.TabPages(2).Hide()
            f.TabControl1.TabPages(3).Hide()
            ' The same dtFormaCobro table object is assigned to both detFormaCobro and
            ' detFormaCobroDatos.
            Dim qw = dtFormaCobro.Rows.Count
            f.detFormaCobro = dtFormaCobro

            f.detFormaCobroDatos = dtFormaCobro
            f.detChequeDatos = dtCheque
            f.detNotaCreditoDatos = dtNotaCredito
            f.detTarjetaDatos = dtTarjeta

            ' The enabled state of cmdGrabar decides the mode. If it is enabled, the dialog runs
            ' with modificar = 1 and its results are read back only on OK; a cancel keeps the
            ' previous tables and amounts. Otherwise the dialog runs with modificar = 0, nothing
            ' is read back, and focus moves to cmdNuevo.
            If cmdGrabar.Enabled = True Then
                f.modificar = 1
                If f.ShowDialog = Windows.Forms.DialogResult.OK Then

                    dtFormaCobro = f.detFormaCobro

                    Dim w = dtFormaCobro.Rows.Count

                    dtCheque = f.dtCheque
                    dtTarjeta = f.dtTarjeta
                    dtNotaCredito = f.dtNotaCredito

                    ' vuelto and totalcobrado2 keep the label text as strings, while totalcobrado
                    ' is parsed to Decimal. Imprimir later passes vuelto and totalcobrado2 to the
                    ' ticket printer, so they reflect the last accepted dialog.
                    vuelto = f.Label73.Text.Trim
                    totalcobrado = CDec(f.Label74.Text.Trim)
                    totalcobrado2 = f.Label74.Text.Trim
                End If

                ' The dialog is disposed only after its tables and labels have been read.
                f.Dispose()
                cmdGrabar.Focus()
            Else
                f.modificar = 0
                f.ShowDialog()
                f.Dispose()
                cmdNuevo.Focus()
            End If
        Catch ex As Exception
            ' Any failure, including CDec on non-numeric text, is shown as the full exception
            ' text, and the dialog is not disposed on that path.
            MsgBox(ex.ToString)

        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Each call replaces dtFormaCobro with a new, empty table, so rows from earlier calls are
    ''' dropped. Only the first slot of pk is filled, so Linea alone is the key; adding a row with
    ''' an existing Linea raises a ConstraintException. Cotizacion1, Cotizacion2 and Importe are
    ''' text columns, so readers must convert them before doing arithmetic.
    ''' </summary>
    Private Sub MakeTableFormaCobro()

        dtFormaCobro = New DataTable("dtFormaCobro")


        dtFormaCobro.Clear()
        Dim pk(1) As DataColumn

        Dim Lin As New DataColumn("Linea", GetType(Integer))
        Dim CodForCobro As New DataColumn("CodForCobro", GetType(Integer))
        Dim FormaCobro As New DataColumn("FormaCobro", GetType(String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Integer))
        Dim Moneda As New DataColumn("Moneda", GetType(String))
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(String))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(String))

        dtFormaCobro.Columns.Add(Lin)
        pk(0) = Lin
        dtFormaCobro.PrimaryKey = pk
        dtFormaCobro.Columns.Add(CodForCobro)
        dtFormaCobro.Columns.Add(FormaCobro)
        dtFormaCobro.Columns.Add(CodMoneda)
        dtFormaCobro.Columns.Add(Moneda)
        dtFormaCobro.Columns.Add(Cotizacion1)
        dtFormaCobro.Columns.Add(Cotizacion2)
        dtFormaCobro.Columns.Add(Importe)


    End Sub


    ''' <summary>
    ''' Builds an empty cheque table with the same Linea key pattern. CodBanco and CodEstado are
    ''' integers; the due date is stored as text.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim pk(1) As DataColumn
        Dim Lin As New DataColumn("Linea", GetType(Integer))
        Dim CodBanco As New DataColumn("CodBanco", GetType(Integer))
        Dim Banco As New DataColumn("Banco", GetType(String))
        Dim Numero As New DataColumn("Numero", GetType(String))
        Dim CodEstado As New DataColumn("CodEstado", GetType(Integer))
        Dim Librador As New DataColumn("Librador", GetType(String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))
        dtCheque.Columns.Add(Lin)
        pk(0) = Lin
        dtCheque.PrimaryKey = pk
        dtCheque.Columns.Add(CodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(CodEstado)
        dtCheque.Columns.Add(Librador)
        dtCheque.Columns.Add(Vencimiento)
    End Sub

    ''' <summary>
    ''' Builds an empty card table keyed on Linea, with only CodTarjeta typed as an integer.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim pk(1) As DataColumn
        Dim Lin As New DataColumn("Linea", GetType(Integer))
        Dim CodTarjeta As New DataColumn("CodTarjeta", GetType(Integer))
        Dim NumTarjeta As New DataColumn("NumTarjeta", GetType(String))
        Dim TipoTarjeta As New DataColumn("TipoTarjeta", GetType(String))
        Dim Numero As New DataColumn("Numero", GetType(String))

        dtTarjeta.Columns.Add(Lin)
        pk(0) = Lin
        dtTarjeta.PrimaryKey = pk
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(NumTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)
    End Sub

    ''' <summary>
    ''' Builds an empty credit-note table that holds only Linea and the note number.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim pk(1) As DataColumn
        Dim Lin As New DataColumn("Linea", GetType(Integer))
        Dim Numero As New DataColumn("Numero", GetType(String))

        dtNotaCredito.Columns.Add(Lin)
        pk(0) = Lin
        dtNotaCredito.PrimaryKey = pk
        dtNotaCredito.Columns.Add(Numero)
    End Sub


    ''' <summary>
    ''' Replaces all four tables with rows loaded for the voucher code. Val returns 0 for blank or
    ''' non-numeric text, so an empty TextBox1 queries code 0 rather than failing.
    ''' </summary>
    Private Sub CargarFormacobro()

        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))

    End Sub

    Private Sub Imprimir()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Desea imprimir este Comprobante"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The loop runs only while no printer name is set. If nomImpresora already holds a
            ' value, it is used without validation. On each OK, the name is looked up for this
            ' branch, voucher type and machine IP, then checked through PrintDocument; an invalid
            ' name is cleared so the loop asks again. Cancel leaves the loop with the name still
            ' empty.
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' The third argument is a filter on branch and voucher type that ends with the
                    ' IP column, paired with IpMaquina as the last value.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim p As New PrintDocument
                    p.PrinterSettings.PrinterName = nomImpresora
                    If Not p.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    p.Dispose()
                Else
                    Exit While
                End If
            End While
            ' An empty name here means the user cancelled, so nothing is sent to the printer.
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                ' This local hides the DesCobrador that MostrarDataGridCaja shows, so the lookup
                ' here does not change that value.
                Dim DesCobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket
                ' CLng throws on non-numeric voucher text, and this method does not catch that
                ' exception.
                informe.ImprimirTicket_NUEVO(nomImpresora, CLng(TextBox1.Text), SucCodigo, DesCobrador, canDecimales, EmpCodigo, vuelto, totalcobrado2, puerto, NroTimbrado, FechaValidez, "")
            End If

        End If
        ' The confirmation form is disposed in every path, including a "No" answer.
        f.Dispose()
    End Sub


    ''' <summary>
    ''' Prints through a Crystal report. The tail-"bin" check turns an application path such as
    ''' C:\App\bin into C:\App. A path shorter than three characters makes Substring throw, and the
    ''' Try/Finally has no Catch, so the exception reaches the caller.
    ''' </summary>
    Public Sub Impfactura_ANTES(ByVal nomImpresora As String)
        Dim pat As String
        Dim i As Integer
        Dim pathnombre As String
        Dim sis As New Funcion.Sistema
        Dim Informes As New SentInformes.Informes

        Dim esBase As Boolean = False

        pat = sis.AppPath(False)

        Dim oReporte As CrystalDecisions.CrystalReports.Engine.ReportDocument

        Dim LongRuta As Integer
        Dim Car As String
        '*****************CAPTURO EL ULTIMO DIRECTORIO  ANTES DE bin ******************
        Try
            LongRuta = pat.Length - 3
            Car = pat.Substring(LongRuta, 3)
            If Car = "bin" Then

                pat = pat.Substring(0, pat.Length - 4)

            End If
        Finally


        End Try

        pathnombre = pat

        ' The report file is nombrereport plus ".rpt" in that folder. Afterwards pat is reused to
        ' point at DsInforme.xsd, which is passed to the data builders.
        pathnombre = pathnombre & "\" & nombrereport & ".rpt"

        oReporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try

        oReporte.Load(pathnombre)

        pat = pat & "\DsInforme.xsd"
        ' Stops at the first product whose OPCIONIMPRIMIR value is above zero and asks once, with
        ' "No" as the default. esBase is only passed to the ticket data in the non-1 branch.
        For i = 0 To detVentas.Rows.Count - 1
            If funcion.Validar_Tabla("OPCIONIMPRIMIR", "PRODUCTOS", "CODPRODUCTO", CStr(detVentas.Rows(i).Item("CodProducto")), CStr(EmpCodigo)) > 0 Then
                If MessageBox.Show("Desea imprimir por UNIDAD?", "Facturación", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    esBase = True
                End If
                Exit For
            End If
        Next
        ' Me.Tag = 1 selects the invoice layout limited by cantidadLineas; any other tag prints
        ' the ticket layout.
        If Me.Tag = 1 Then   'se indica desde el formulario...

            oReporte.SetDataSource(Informes.impFacturaNuevoFormato(pat, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales, cantidadLineas))
        Else
            oReporte.SetDataSource(Informes.impTICKET(pat, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales, esBase))

        End If

        oReporte.PrintOptions.PrinterName = nomImpresora
        ' Passing 0 for both the start and end page prints every page of the report.
        oReporte.PrintToPrinter(1, False, 0, 0)
        Finally
            ' Close and Dispose run even if loading, data binding or printing fails.
            oReporte.Close()
            oReporte.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same path resolution as Impfactura_ANTES, but always takes the continuous invoice
    ''' data and never asks about unit printing.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim pat As String
        Dim pathnombre As String
        Dim sis As New Funcion.Sistema
        Dim Informes As New SentInformes.Informes

        pat = sis.AppPath(False)

        Dim oReporte As CrystalDecisions.CrystalReports.Engine.ReportDocument

        Dim LongRuta As Integer
        Dim Car As String
        '*****************CAPTURO EL ULTIMO DIRECTORIO  ANTES DE bin ******************
        Try
            LongRuta = pat.Length - 3
            Car = pat.Substring(LongRuta, 3)
            If Car = "bin" Then

                pat = pat.Substring(0, pat.Length - 4)

            End If
        Finally


        End Try

        pathnombre = pat

        pathnombre = pathnombre & "\" & nombrereport & ".rpt"

        oReporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try

        oReporte.Load(pathnombre)

        pat = pat & "\DsInforme.xsd"

        oReporte.SetDataSource(Informes.impFacturaNuevoFormatoContinuo_NUEVO(pat, EmpCodigo, SucCodigo, CLng(TextBox1.Text), canDecimales, cantidadLineas))

        oReporte.PrintOptions.PrinterName = nomImpresora
        oReporte.PrintToPrinter(0, False, 0, 0)
        Finally
            oReporte.Close()
            oReporte.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Assigning the integer 0 to Text stores "0", so every amount box reads as zero; the text
    ''' fields and labels are emptied and both radio buttons are unchecked.
    ''' </summary>
    Public Sub limpiarP4()
        TxtMoneda17.Text = 0
        TxtMoneda32.Text = 0
        TxtMoneda33.Text = 0
        TxtMoneda34.Text = 0
        TxtMoneda36.Text = 0
        TxtMoneda37.Text = 0
        TxtMoneda38.Text = 0
        TxtMoneda39.Text = 0
        TxtMoneda40.Text = 0
        TxtMoneda41.Text = 0
        TxtMoneda42.Text = 0
        TxtMoneda43.Text = 0
        TxtMoneda44.Text = 0
        TxtMoneda45.Text = 0
        TxtMoneda46.Text = 0
        TxtMoneda47.Text = 0
        TxtMoneda48.Text = 0
        TxtMoneda49.Text = 0
        TxtMoneda50.Text = 0
        TxtMoneda53.Text = 0
        TxtMoneda54.Text = 0
        TxtMoneda55.Text = 0
        TxtMoneda56.Text = 0
        TxtMoneda57.Text = 0
        TxtMoneda58.Text = 0
        TxtMoneda59.Text = 0
        TxtMoneda60.Text = 0
        TxtMoneda61.Text = 0
        TxtMoneda62.Text = 0
        TxtMoneda66.Text = 0
        TxtMoneda67.Text = 0
        TxtMoneda68.Text = 0
        TxtMoneda69.Text = 0
        TxtMoneda70.Text = 0
        TxtMoneda71.Text = 0
        TxtMoneda72.Text = 0
        TxtMoneda73.Text = 0
        TxtMoneda74.Text = 0
        TxtMoneda75.Text = 0
        TxtMoneda76.Text = 0
        TxtMoneda77.Text = 0
        TxtMoneda51.Text = 0
        TxtMoneda52.Text = 0
        TextBox28.Text = ""
        TextBox31.Text = ""
        TextBox17.Text = ""
        TextBox27.Text = ""
        TextBox30.Text = ""
        Label31.Text = ""
        Label54.Text = ""
        Label56.Text = ""
        Label57.Text = ""
        Label90.Text = ""
        RadioButton7.Checked = False
        RadioButton8.Checked = False

        TextBox35.Text = ""
        TextBox36.Text = ""
        TextBox37.Text = ""
        TextBox38.Text = ""
        TextBox39.Text = ""
    End Sub
    Public Sub limpiarP5()
        ' When _ban is 0, TextBox32 and TextBox33 are cleared and made read-only and TextBox34 is
        ' emptied. For any other _ban value these three keep their contents, while the amount
        ' boxes below are always reset to 0.
        If _ban = 0 Then
            TextBox32.Text = ""
            TextBox32.ReadOnly = True
            TextBox33.Text = ""
            TextBox33.ReadOnly = True
            TextBox34.Text = ""
        End If


        TxtMoneda63.Text = 0
        TxtMoneda64.Text = 0
        TxtMoneda65.Text = 0
        TxtMoneda78.Text = 0
        TxtMoneda79.Text = 0
        TxtMoneda80.Text = 0
        TxtMoneda81.Text = 0
        TxtMoneda82.Text = 0
        TxtMoneda83.Text = 0
        TxtMoneda84.Text = 0
        TxtMoneda85.Text = 0
        TxtMoneda86.Text = 0
        TxtMoneda87.Text = 0
        TxtMoneda88.Text = 0
        TxtMoneda89.Text = 0
        TxtMoneda90.Text = 0
        TxtMoneda91.Text = 0
        TxtMoneda92.Text = 0
        TxtMoneda93.Text = 0
        TxtMoneda94.Text = 0
        TxtMoneda95.Text = 0
        TxtMoneda96.Text = 0
        TxtMoneda97.Text = 0
        TxtMoneda98.Text = 0
        TxtMoneda99.Text = 0
        TxtMoneda100.Text = 0
        TxtMoneda101.Text = 0
        TxtMoneda102.Text = 0
        TxtMoneda103.Text = 0
        TxtMoneda104.Text = 0
        TxtMoneda105.Text = 0
        TxtMoneda106.Text = 0
        TxtMoneda107.Text = 0
        TxtMoneda108.Text = 0
        TxtMoneda109.Text = 0
        TxtMoneda110.Text = 0
        TxtMoneda111.Text = 0
        TxtMoneda112.Text = 0
        TxtMoneda113.Text = 0
        TxtMoneda114.Text = 0
        TxtMoneda115.Text = 0
        TxtMoneda116.Text = 0
        TxtMoneda117.Text = 0
        TxtMoneda118.Text = 0
        TxtMoneda119.Text = 0
        TxtMoneda120.Text = 0
        TxtMoneda121.Text = 0
        TxtMoneda122.Text = 0
        TxtMoneda123.Text = 0
        TxtMoneda124.Text = 0
        TxtMoneda125.Text = 0
        TxtMoneda126.Text = 0
        TxtMoneda127.Text = 0
        TxtMoneda128.Text = 0

    End Sub

End Class
End Namespace
