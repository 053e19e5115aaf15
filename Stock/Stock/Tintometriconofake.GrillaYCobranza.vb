' Loads a source DataTable into the detVentas grid table and styles the grid. Also clears control
' bindings, prints a ticket, works out the client's available credit, the first due date and the
' instalment count, checks collected amounts against the invoice total, and loads the currency
' exchange rate. The methods communicate through shared form fields and controls. saldocliente
' fills totalsaldo, which the credit check in cuotas then reads. cuotas runs PrimerVencimiento,
' then MakeTotalesCobranza when cuentacuota is positive, and GeneraCuotas last.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Data
Imports Stock.Funcion
Imports System.IO
Imports System.Drawing.Printing
Imports System.IO.StringReader
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
#End Region

Namespace Stock
Partial Public Class Tintometriconofake
    Inherits System.Windows.Forms.Form

#Region "DECLARACION DE CONSTANTES GLOBALES LOCALES"

    ''' <summary>
    ''' Declared as Object, so MakeDataSet_ reaches its Tables collection through late binding; it
    ''' must hold an object with such a collection before that method runs.
    ''' </summary>
    Private myDataSet As Object
#End Region

#Region "Metodos"

    ''' <summary>
    ''' Rebuilds detVentas with one row per row of dt, numbering Lin from 1. For example, three
    ''' source rows give Lin values 1, 2 and 3. dt must contain every column read below; Medida and
    ''' Marca are not set here.
    ''' </summary>
    Private Sub MakeDataSet_(ByVal dt As DataTable)
        Dim row As DataRow
        Dim i As Integer
        ' A DataTable can belong to only one DataSet, so detVentas is added on the first call
        ' only.
        If myDataSet.Tables.Contains("detVentas") = False Then

            myDataSet.Tables.Add(detVentas)

        End If

        ' Emptying the table makes each call replace the previous content rather than append to
        ' it.
        detVentas.Clear()
        For i = 1 To dt.Rows.Count

            row = detVentas.NewRow

            row("Lin") = i

            ' The row is added before its fields are filled. Rows(i - 1) is always that new row
            ' because the table was emptied and each pass adds exactly one row.
            detVentas.Rows.Add(row)
            detVentas.Rows(i - 1)("Codigo") = dt.Rows(i - 1).Item("Codigo")
            detVentas.Rows(i - 1)("Observacion") = dt.Rows(i - 1).Item("Observacion")
            detVentas.Rows(i - 1)("Cantidad") = dt.Rows(i - 1).Item("Cantidad")
            ' Base and Desproducto both receive the source DesProducto value.
            detVentas.Rows(i - 1)("Base") = dt.Rows(i - 1).Item("DesProducto")
            detVentas.Rows(i - 1)("Monto") = dt.Rows(i - 1).Item("Monto")
            detVentas.Rows(i - 1)("Gravada") = dt.Rows(i - 1).Item("Gravada")
            detVentas.Rows(i - 1)("CodProducto") = dt.Rows(i - 1).Item("CodProducto")
            detVentas.Rows(i - 1)("CodigoBarra") = dt.Rows(i - 1).Item("CodigoBarra")
            detVentas.Rows(i - 1)("Desproducto") = dt.Rows(i - 1).Item("DesProducto")

            ' Runs on every pass, so ultimaLinea is 0 after any non-empty load; an empty dt leaves
            ' it untouched.
            ultimaLinea = 0

        Next

    End Sub

    ''' <summary>
    ''' The style's MappingName ties it to a table named detVentas, so it applies only while the
    ''' grid shows that table.
    ''' </summary>
    Private Sub DGStyle()

        Dim dg As DataGridTableStyle = New DataGridTableStyle

        dg.MappingName = "detVentas"

        dg.AlternatingBackColor = Color.LightGray
        ' With sorting off, grid order stays the insertion order that the Lin numbers follow.
        dg.AllowSorting = False

        Dim tc As DataGridTextBoxColumn = New DataGridTextBoxColumn

        tc.MappingName = "Lin"
        tc.HeaderText = ""
        tc.Width = 25
        dg.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Codigo"
        tc.HeaderText = "Codigo"
        tc.Width = 100
        dg.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "Observacion"
        tc.HeaderText = "Observacion"
        tc.Width = 220
        dg.GridColumnStyles.Add(tc)


        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cantidad"
        tc.HeaderText = "Cantidad"
        tc.Width = 50
        dg.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Base"
        tc.HeaderText = "Base"
        tc.Width = 200
        dg.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Medida"
        tc.HeaderText = "Medida"
        tc.Width = 90
        dg.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Marca"
        tc.HeaderText = "Marca"
        tc.Width = 150
        dg.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Monto"
        tc.HeaderText = "Monto"
        tc.Width = 90
        dg.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Gravada"
        tc.HeaderText = "Gravada"
        tc.Width = 90
        dg.GridColumnStyles.Add(tc)

        dg.SelectionBackColor = Color.PaleGreen

        ' The style collection rejects a second style with the same MappingName, so old styles are
        ' cleared before adding.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dg)
        dgDetalle.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Removes bindings from the form and its controls, because binding a property that is already
    ''' bound throws. Afterwards it deletes the temporary file and ignores any failure from the
    ''' delete.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        Me.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        TxtMoneda5.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox6.DataBindings.Clear()

        TextBox13.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()

        TextBox22.DataBindings.Clear()

        TextBox27.DataBindings.Clear()
        TextBox28.DataBindings.Clear()
        TextBox100.DataBindings.Clear()
        TextBox101.DataBindings.Clear()
        TextBox102.DataBindings.Clear()
        TextBox103.DataBindings.Clear()

        Label11.DataBindings.Clear()
        Label14.DataBindings.Clear()
        Label28.DataBindings.Clear()
        Label32.DataBindings.Clear()
        Label33.DataBindings.Clear()
        Label34.DataBindings.Clear()
        Label38.DataBindings.Clear()
        Label52.DataBindings.Clear()
        Label56.DataBindings.Clear()

        rbBase1.DataBindings.Clear()
        rbBase2.DataBindings.Clear()
        rbBase3.DataBindings.Clear()
        rbBase4.DataBindings.Clear()
        rbBase5.DataBindings.Clear()
        rbBase6.DataBindings.Clear()
        rbMedida13.DataBindings.Clear()
        rbMedida14.DataBindings.Clear()
        rbMedida15.DataBindings.Clear()

        Fecha1.DataBindings.Clear()
        GroupBox4.DataBindings.Clear()

        Label38.DataBindings.Clear()

        Try
            File.Delete(direccionTemporal)
        Catch ex As Exception

        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Looks up the timbrado, its validity date and the printer configured for this machine's IP,
    ''' branch and comprobante (TextBox13.Tag). It prints only when TextBox3.Tag equals RANGOTICKET.
    ''' </summary>
    Private Sub Imprimir_Ticket(ByVal Direccion As String, ByVal EmpCodigo As Int64, ByVal SucCodigo As Int64, ByVal EmpDescripcion As String, ByVal codtinto As String, ByVal numcliente As String, ByVal descliente As String, ByVal numpreparador As String, ByVal despreparador As String)

        Dim timbrado As String = sentVentas.recuperarTimbrado(SucCodigo, TextBox13.Tag, Principal.IpMaquina, EmpCodigo)
        ' Style 103 of CONVERT gives the date as dd/mm/yyyy. The last filter column is left open
        ' in the condition, and its value is passed as the next argument.
        Dim vencimiento As String = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = " + Principal.IpMaquina + " AND CODSUCURSAL = " & SucCodigo & " and CODCOMPROBANTE", TextBox13.Tag, EmpCodigo)
        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", " CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox13.Tag & " " & " AND IP ", Principal.IpMaquina, EmpCodigo)

        'Impresora
        Dim pd As New PrintDocument()
        pd.PrinterSettings.PrinterName = Principal.nomImpresora
        ' An unknown printer name makes IsValid false. Clearing nomImpresora then lets the check
        ' below stop the method.
        If Not pd.PrinterSettings.IsValid Then
            Mensaje("La impresora especificada no es válida")
            Principal.nomImpresora = ""
        End If
        ' The PrintDocument serves only to validate the name, so it is released at once.
        pd.Dispose()

        If Principal.nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
            Exit Sub
        End If

        ' For any other comprobante range the method ends without printing or a message.
        If TextBox3.Tag = Principal.RANGOTICKET Then
            puerto = Principal.puertoTicket
            Principal.informe.ImprimirBoletaVentaNuevo(Principal.nomImpresora, CLng(TextBox22.Text), SucCodigo, Label32.Text, 2, EmpCodigo, "", puerto, timbrado, vencimiento, GroupBox4.Tag, "")

        End If
    End Sub

    ''' <summary>
    ''' Adds up saldocliente and saldocheque over every row returned for client TextBox4.Tag at date
    ''' Fecha1. The due dates and counts keep only the last row's values.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        totalcheques = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox4.Tag, Principal.EmpCodigo, Fecha1.Text)
        Dim vencimientofactura As String
        Dim vencimientopagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer
        ' With no rows, both counts stay 0 and minimafecha ends empty.
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            vencimientofactura = dr.Item("vencimientofactura")
            vencimientopagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        End While
        dr.Close()

        ' minimafecha is cleared here, so when both counts are 0 it stays empty. Otherwise it
        ' becomes the earlier of the two due dates.
        minimafecha = ""
        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If

        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                ' CDate parses both strings using the current culture's date format.
                If CDate(vencimientofactura) < CDate(minimafecha) Then
                    minimafecha = vencimientofactura
                End If
            Else
                minimafecha = vencimientofactura
            End If
        End If
        ' The binding is removed so the computed text is not overwritten. Example: limit 1000,
        ' balance 300 and cheques 200 leave 500 available.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = (LimiteCredito - totalsaldo) - totalcheques
        Me.TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        Me.TxtMoneda35.TextoSQL(TxtMoneda35.Text)

    End Sub

    ''' <summary>
    ''' Due terms of up to 30 days give a single due date that many days ahead and 0 instalments.
    ''' Otherwise, if the days split evenly into 30-day periods, that many monthly instalments are
    ''' used. Example: 60 days gives 2 instalments every 30 days, while 20 days gives one due date
    ''' 20 days out.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If

        End If
        ' NumericUpDown.Value throws if the count lies outside the control's Minimum and Maximum.
        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is TextBox5's date plus frecuencia, so TextBox5 must hold a value
        ' that CDate can read.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Sums the Importe column of detCobranza into TxtMoneda14, then compares that total with the
    ''' invoice total in TxtMoneda7. Example: 100 + 150 = 250 against 300 shows the mismatch warning
    ''' and returns focus to the instalment count. An empty detCobranza gives a total of 0.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim total As Decimal
        Dim i As Integer
        Dim suma, imp As Decimal
        For i = 1 To detCobranza.Rows.Count

            imp = detCobranza.Rows(i - 1).Item("Importe")
            total = total + imp

        Next
        TxtMoneda14.Text = total
        Me.TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        ' Both sides are compared as they read after TextoSQL formats them.
        suma = TxtMoneda14.Text
        imp = TxtMoneda7.Text

        If suma <> imp Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Binds the highest-priority currency to TextBox24 and Label49, then loads that day's selling
    ''' rate into TxtMoneda8 through the Tag of rbCotizacion1Venta. Errors in either lookup are
    ''' swallowed.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label49.DataBindings.Clear()
            Label49.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = 1
        Catch

        End Try

        Try

            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, codmoneda, Fecha1.Text)
            TxtMoneda1.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda8.Text = rbCotizacion1Venta.Tag
            Me.TxtMoneda8.TextoSQL(TxtMoneda8.Text)

        Catch

        Finally
            ' Runs whether or not the rate lookup failed, and warns when TxtMoneda8 is still
            ' empty.
            If TxtMoneda8.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha1.Text + " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same rate lookup as MonedaPredeterminada, but the currency comes from TextBox6.Tag and the
    ''' date from TextBox5.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda8.Text = rbCotizacion1Venta.Tag
            Me.TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        Catch
        Finally
            If TxtMoneda8.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha1.Text + " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Acts only when RadioButton2 is checked. When ControlLimite is 1, it projects the balance as
    ''' totalsaldo plus the invoice total times the rate, which relies on saldocliente having run
    ''' first. Example: 800 + 100 × 1 = 900 against a limit of 850 warns about an excess of 50,
    ''' rounded to canDecimales.
    ''' </summary>
    Private Sub cuotas()

        If RadioButton2.Checked = True Then
            If ControlLimite = 1 Then
                total = 0
                Dim cot, importe As Decimal
                ' Val reads only a leading number with '.' as the decimal point and returns 0 for
                ' text that does not start with one.
                cot = Val(TxtMoneda1.Text)
                importe = Val(TxtMoneda7.Text)
                total = totalsaldo + (importe * cot)
                dif = Math.Round(total - LimiteCredito, canDecimales)
                If total > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                    MsgBox("Este cliente supera por " & dif & " su límite de crédito definido", MsgBoxStyle.Information, "Saldo Supera Límite")
                End If
            End If
            PrimerVencimiento()
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                ' A single stored instalment is shown as 0; the check below then raises it back to
                ' 1.
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)
            End If
            ' Guarantees at least one instalment, with a 30-day interval in TextBox26.
            If NumericUpDown1.Value = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If
            Panel1.Visible = False
            Panel1.Visible = False
            cmdGrabar.Focus()
            ' GeneraCuotas is called last, so it sees the final count and interval set above.
            GeneraCuotas()

        End If

    End Sub


#End Region


End Class
End Namespace
