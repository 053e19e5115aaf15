' Supports a sales-entry form: it checks a scanned barcode against stock, switches between cash
' and credit payment, checks voucher numbers, prints the voucher through a Crystal Reports file,
' offers a delivery note, splits the credit total into dated installments, and sends an approved
' electronic document by e-mail. The handlers read and write form controls and shared form fields
' (dr, detVentas, detCobranza, myDataSet2, nomImpresora, generaremision), and look up database
' values through sentFuncion. Installment rows are staged in text boxes: GeneraCuotas fills
' TxtMoneda16, TxtMoneda13 and TextBox25, MakeDataSetCobranza copies them into detCobranza, and
' Limpiardetallepago clears them before the next row.
Imports System.Deployment.Internal.CodeSigning
Imports FacturacionElectronica.FacturasElectronicas
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports Emailer.e_mail

Namespace Stock
Partial Public Class TintometricoJalralia
    Inherits System.Windows.Forms.Form

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Dim y As String
        Dim CodProducto As Long
        Dim i As Integer
        Dim cantidad, cantidadTexto As Decimal

        ' An empty barcode never reaches the lookups, and focus goes back to the field. A barcode
        ' that matches no product gives 0, which is reported as a missing code.
        If TextBox19.Text <> "" Then
            CodProducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox19.Text, _
            CStr(EmpCodigo), "")
            If (CodProducto = 0) Then
                Mensaje("Código no existe")
                TextBox19.Focus()
            Else
                ' The product code is kept in the Tag so that Producto_Sucursal and later steps
                ' can use it without repeating the barcode lookup.
                TextBox19.Tag = CodProducto
                Label37.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox19.Text, _
                EmpCodigo)
                ' The duplicate check runs only while EstadoDetalle is 0, so editing an existing
                ' line does not collide with its own row. Rows are indexed from 0, hence i - 1.
                For i = 1 To detVentas.Rows.Count
                    If detVentas.Rows(i - 1).Item("CodigoBarra") = TextBox19.Text And EstadoDetalle = 0 Then
                        MsgBox("Este producto ya fue ingresado. Favor verificar")
                        TextBox19.Text = ""
                        TextBox19.Focus()
                        Exit Sub
                    End If
                Next
                dr = sentVentas.Producto_Sucursal(TextBox19.Tag, SucCodigo)
                ' The requested quantity is taken from TxtMoneda5 and compared below with each
                ' stock row for this branch.
                cantidadTexto = TxtMoneda5.Text

                Dim ActualizarStock As Long
                ActualizarStock = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox19.Text, CStr(EmpCodigo), "")

                ' Stock warnings apply only when negative stock is not allowed (StockNegativo = 0)
                ' and the product tracks stock (ActualizarStock = 1). For example, if stock is 3
                ' and 5 are requested, the second branch warns. If no stock row exists for the
                ' branch, the product is treated as having no stock.
                If dr.HasRows Then
                    While dr.Read
                        cantidad = dr("cantidad")
                        If cantidad = 0 And StockNegativo = 0 Then
                            If ActualizarStock = 1 Then
                                y = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                TextBox19.Focus()

                                MsgBox(y, MsgBoxStyle.Critical, "Ventas")
                            End If
                        Else
                            If ActualizarStock = 1 Then
                                If cantidadTexto > cantidad And StockNegativo = 0 Then
                                    y = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox19.Focus()
                                    MsgBox(y, MsgBoxStyle.Critical, "Ventas")
                                End If
                            End If
                        End If
                    End While
                Else
                    If StockNegativo = 0 Then
                        If ActualizarStock = 1 Then
                            y = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox19.Focus()

                            MsgBox(y, MsgBoxStyle.Critical, "Ventas")
                        End If
                    End If
                End If
                ' The reader is closed on every path that opens it, because dr is a shared field
                ' reused by other lookups.
                dr.Close()
            End If
        Else
            Mensaje("Favor ingresar un producto para la facturación")
            TextBox19.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The currency's DECIMALES flag decides whether the amount box shows CANDECIMALESIMPORTE
    ''' decimal places or none.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), EmpCodigo)) = True Then
            TxtMoneda17.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda17.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub CotizacionMonedaProducto()
        Dim tabla As New DataSet

        ' Gets the exchange rate for the currency held in TextBox10.Tag on the date in Fecha1.
        tabla = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.Text)
        TxtMoneda15.DataBindings.Clear()
        ' The binding is added and then cleared right away, so the control keeps no link to the
        ' DataSet after its Text has been set. TextoSQL is then applied to whatever Text holds.
        TxtMoneda15.DataBindings.Add(New Binding("Text", tabla, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub


    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        With RadioButton1
            ' GroupBox4.Tag records the payment mode used by the rest of the form: 0 while cash is
            ' selected and 1 for credit. Leaving cash also clears the payment-method fields.
            If .Checked = False Then
                GroupBox4.Tag = 1
                TextBox28.Text = ""
                Label56.Text = ""
            Else
                ' Selecting cash sets the condition code to "001" and runs its validation
                ' directly, since setting Text in code raises no Validated event.
                TextBox16.Text = "001"
                TextBox16_Validated(Nothing, Nothing)
                GroupBox4.Tag = 0

                ' When neither TextBox28 nor TextBox4 carries a payment method (both Tags are 0),
                ' the user is sent to TextBox28 to choose one.
                If TextBox28.Tag = 0 And TextBox4.Tag = 0 Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Enabled = True
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If
        End With
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        With RadioButton2
            If .Checked = False Then
                GroupBox4.Tag = 0

                If TextBox28.Tag = 0 And TextBox4.Tag = 0 Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Enabled = True
                    TextBox28.Focus()
                    Exit Sub
                End If
            Else
                ' Selecting credit sets the condition code to "002", validates it, and clears the
                ' cash payment-method fields.
                GroupBox4.Tag = 1
                TextBox16.Text = "002"
                TextBox16_Validated(Nothing, Nothing)
                TextBox28.Text = ""
                Label56.Text = ""
            End If
        End With
    End Sub
#Region "Impresion"
    '----Antigua para dot matrix----'
    Private Sub ImprimirComprobante()
        ' The printer name is reused once it is known. Otherwise it is read from the PC's last
        ' configuration row for this comprobante type, IP, company and branch, and any lookup
        ' error leaves it empty.
        If nomImpresora = "" Then
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    While dr.Read
                        nomImpresora = dr("impresora")
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch

            End Try
        End If

        If nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")
        Else
            Impfactura(nomImpresora)
        End If

    End Sub '---Antigua para dot matrix---'
    ''' <summary>
    ''' Prints the sale whose code is given by CODVENTA on the named printer, using the same
    ''' report-file resolution as Impfactura.
    ''' </summary>
    Private Sub ImprimirComprobanteTinto(ByVal Impresora As String, ByVal CODVENTA As String)
        Dim p As New Funcion.Sistema
        Dim a As New SentInformes.Informes
        Dim x As String
        Dim y As String
        Dim z As String
        x = p.AppPath(False)

        ' When the application path ends in "bin", that folder is dropped, so for example
        ' "C:\App\bin" becomes "C:\App", where the .rpt and DsBalance.xsd files are expected.
        z = x.Substring(x.Length - 3, 3)
        If z = "bin" Then x = x.Substring(0, x.Length - 4)

        y = x
        y = y & "\" & nombrereport & ".rpt"
        Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        report.Load(y)
        x = x & "\DsBalance.xsd"


        Try
            ' Me.Tag = 1 selects the standard invoice data builder. Any other value selects the
            ' continuous-form TINTO layout.
            If Me.Tag = 1 Then
                report.SetDataSource(a.impFacturaNuevoFormato(x, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CODVENTA, canDecimales, cantidadLineas))
                TextBox2.Text = TextBox2.Text
            Else
                report.SetDataSource(a.impFacturaNuevoFormatoContinuoTINTO(x, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CODVENTA, canDecimales, cantidadLineas))

            End If
        Catch ex As Exception

            ' A failure while building the data is only reported. Printing is still attempted with
            ' the loaded report.
            MsgBox("No se ha podido generar el informe")
        End Try

        Try
            report.PrintOptions.PrinterName = Impresora
            ' With Crystal Reports, one copy, no collation and page range 0 to 0 print every page
            ' of the report.
            report.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            Mensaje("Error al imprimir comprobante")
        End Try
        report.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as ImprimirComprobanteTinto, but the sale code comes from TextBox2.Tag and each
    ''' step is shown through Mensaje. Errors while loading or filling the report are not caught
    ''' here.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim p As New Funcion.Sistema
        Dim a As New SentInformes.Informes
        Dim x As String
        Dim y As String
        Dim z As String
        x = p.AppPath(False)

        z = x.Substring(x.Length - 3, 3)
        If z = "bin" Then x = x.Substring(0, x.Length - 4)
        Mensaje("Iniciando direccionamiento")
        y = x
        y = y & "\" & nombrereport & ".rpt"
        Mensaje("Direccion : " & x & "")
        Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        report.Load(y)
        x = x & "\DsBalance.xsd"

        Mensaje("Direccion : " & x & "")
        If Me.Tag = 1 Then
            report.SetDataSource(a.impFacturaNuevoFormato(x, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox2.Tag), canDecimales, cantidadLineas))
            TextBox2.Text = TextBox2.Text
        Else
            Mensaje("Recuperando datos")
            report.SetDataSource(a.impFacturaNuevoFormatoContinuoTINTO(x, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox2.Tag), canDecimales, cantidadLineas))
        End If

        Try
            Mensaje("Imprimiendo en " & nomImpresora & "")
            report.PrintOptions.PrinterName = nomImpresora
            report.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox("Error al imprimir comprobante error : " & ex.ToString)
        End Try
        report.Dispose()
    End Sub
#End Region
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim cod As Long
        Dim TC As String
        Dim codComp As Long
        ' While a new voucher is being recorded (button shows "&Grabar"), the number must be
        ' unique for this company, branch and comprobante type among sales dated after the fixed
        ' cutoff. The extra filter text is appended to the company argument of Validar_Tabla.
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox2.Text.Length > 0 Then
                    ' TextBox13.Tag must already hold the numeric comprobante-type code, or CLng
                    ' throws.
                    codComp = CLng(TextBox13.Tag)
                    cod = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", " NUMVENTA ", TextBox2.Text, _
                                                    CStr(EmpCodigo) & " and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) and CODSUCURSAL = " & CStr(SucCodigo) & "  and CODCOMPROBANTE = " & CStr(codComp) & " ", "")

                    If cod = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            ' A duplicate loads the existing sale code into TextBox1 and keeps
                            ' focus on the number so it can be corrected.
                            TextBox1.Text = cod
                            If cmdGrabar.Enabled = True Then
                                MessageBox.Show("Comprobante ya existe para este Año." & vbCrLf & "Verifique Rango de Comprobante.")
                                TextBox2.Focus()
                            End If
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox2.Focus()
                End If
            End If
        Else
            ' Outside recording mode, the number is used to look up an existing voucher with no
            ' date restriction. It is upper-cased first, and a result of 0 means none was found.
            If TextBox2.Text.Length > 0 Then
                If TextBox13.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox13.Focus()
                Else
                    codComp = CLng(TextBox13.Tag)
                    TextBox2.Text = TextBox2.Text.ToUpper
                    cod = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, CStr(EmpCodigo) & "  AND CODSUCURSAL = " & CStr(SucCodigo) & "  AND CODCOMPROBANTE = " & CStr(codComp) & " ", "")
                    TextBox1.Text = cod

                    If cod = 0 Then
                        Mensaje("Comprobante no Existe!!!")
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub Remision()
        Dim entregamerc As New EntregaMercaderiaRemisionCOPIA2
        Dim msg As New frmMensaje
        Dim Exportar As Short
        ' The PC row for this branch and IP decides whether electronic comprobante types apply.
        ' With value 1, the highest electronic sales type linked to this PC is used; otherwise
        ' "FAC" is used.
        Exportar = sentFuncion.Validar_Tabla("ELECTRONICO", "PC", "CODSUCURSAL = " & SucCodigo & " AND [IP]", IpMaquina, _
                                            CStr(EmpCodigo), "")

        If Exportar = 1 Then
            ' The IP is embedded with single quotes doubled, so a quote inside it cannot end the
            ' SQL literal.
            entregamerc.TextBox3.Text = sentFuncion.ExecuteScalar("select RTRIM(MAX(TC.NUMTIPOCOMPRO)) from TIPOCOMPROBANTE TC INNER JOIN DETPC D ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE where ISNULL(TC.CODCOMPROBANTESET,0) = 1" & vbCrLf & _
"AND ISNULL(TC.VENTAS,0) = 1 AND ISNULL(TC.ELECTRONICO,0) = 1 AND D.IP = '" & Replace(IpMaquina, "'", "''") & "' AND D.CODSUCURSAL=" & SucCodigo & "")
        Else
            entregamerc.TextBox3.Text = "FAC"
        End If
        entregamerc.TextBox4.Text = TextBox2.Text
        entregamerc.TextBox5.Text = Fecha1.Text

        ' The sale code travels in the Tag along with the visible number, so the delivery-note
        ' form can find the sale.
        entregamerc.TextBox4.Tag = TextBox2.Tag

        msg.lblMensaje.Text = "¿Desea generar Remision?"

        msg.ShowDialog()
        msg.cmdSi.Focus()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' generaremision is 1 only while the delivery-note dialog is open. It is reset to 0 on
            ' every path, including when the user declines.
            generaremision = 1
            entregamerc.ShowDialog()

        End If
        generaremision = 0
        entregamerc.Dispose()
    End Sub

    ''' <summary>
    ''' Splits the total in TxtMoneda7 into NumericUpDown1 installments, starting at the date in
    ''' TextBox22 and spacing them TextBox26 days apart. It rebuilds myDataSet2 and binds
    ''' detCobranza to DgCuotas.
    ''' </summary>
    Private Function GeneraCuotas()
        Dim cantidadCuotas As Integer, importe As Decimal
        Dim vencimiento As Date
        Dim Cobranza As Decimal
        Dim ImporteCuota As Decimal
        Dim recalculo As Date
        Dim importe1 As Decimal
        Dim Contador As Integer
        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()

        cantidadCuotas = NumericUpDown1.Value
        vencimiento = TextBox22.Text
        Linea_2 = 0
        EstadoDetalle2 = 0
        frecuencia = TextBox26.Text

        ' An empty total is treated as 0 so that the later decimal conversions do not fail.
        If TxtMoneda7.Text = "" Then
            TxtMoneda7.Text = "0"
        End If

        If cantidadCuotas <> 0 Then
            ' Each installment is rounded to canDecimales. Math.Round here uses banker's rounding,
            ' so exact midpoints go to the even digit.
            ImporteCuota = CDec(TxtMoneda7.Text) / cantidadCuotas ' MODIF
            ImporteCuota = Math.Round(ImporteCuota, canDecimales)

        Else
            ImporteCuota = TxtMoneda7.Text
        End If

        Dim cc As Integer
        ' With zero installments, the loop runs once (cc = 0) and writes a single row holding the
        ' whole total. cuentacuota is still set to 1.
        If cantidadCuotas = 0 Then
            For cc = 0 To cantidadCuotas

                TxtMoneda16.Text = cc
                TxtMoneda13.Text = ImporteCuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = vencimiento

                ' Each following due date moves forward by frecuencia days from the previous one,
                ' so 3 installments from day D every 30 days fall on D, D+30 and D+60.
                recalculo = vencimiento.AddDays(frecuencia)
                importe = ImporteCuota

                vencimiento = recalculo
                Cobranza = Cobranza + importe
                ' The row values pass through the text boxes: MakeDataSetCobranza reads them into
                ' a new row, and Limpiardetallepago clears them before the next pass.
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For cc = 1 To cantidadCuotas
                TxtMoneda16.Text = cc
                TxtMoneda13.Text = ImporteCuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = vencimiento

                recalculo = vencimiento.AddDays(frecuencia)
                importe = ImporteCuota

                vencimiento = recalculo
                Cobranza = Cobranza + importe
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = cantidadCuotas
        End If

        Dim cc1 As Decimal
        If Cobranza > 0 Then
            cc1 = TxtMoneda7.Text
            ' Rounding can make the installments add up to more or less than the total. Example
            ' with 0 decimals: 200 in 3 gives 67 each, 201 in all, so the last row becomes 66. 100
            ' in 3 gives 33 each, 99 in all, so the first row is set to 34.
            If Cobranza <> cc1 Then
                If Cobranza > cc1 Then
                    importe1 = detCobranza.Rows(cantidadCuotas - 1).Item("Importe")

                    TxtMoneda13.Text = importe1 - (Cobranza - cc1)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(cantidadCuotas - 1).Item("Importe") = TxtMoneda13.Text

                Else
                    importe1 = detCobranza.Rows(cantidadCuotas - 1).Item("Importe")

                    TxtMoneda13.Text = importe1 + (cc1 - Cobranza)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text

                End If

                ' After an adjustment, the sum is recomputed from the table, so TxtMoneda14 shows
                ' the stored installment amounts.
                Cobranza = 0
                For Contador = 1 To cantidadCuotas
                    importe1 = detCobranza.Rows(Contador - 1).Item("Importe")
                    Cobranza = Cobranza + importe1
                Next
            End If
        End If
        MakeDataStyleCobranza()

        DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        TxtMoneda14.Text = Cobranza
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""

        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' The shared detCobranza table is attached to myDataSet2 only once. EstadoDetalle2 = 2
    ''' overwrites row Linea_2 (a 1-based line number), and any other value appends a row whose Lin
    ''' is the new row count.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If

        If EstadoDetalle2 = 2 Then

            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text

            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim rowN As Integer
            Dim dr As DataRow

            ' Lin is numbered from 1, so the new row sits at index rowN - 1.
            rowN = detCobranza.Rows.Count + 1
            dr = detCobranza.NewRow
            dr.Item("Lin") = rowN
            detCobranza.Rows.Add(dr)
            detCobranza.Rows(rowN - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(rowN - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(rowN - 1).Item("Vencimiento") = TextBox25.Text

        End If
    End Function

    Private Function MakeDataStyleCobranza()
        Dim ts1 As New DataGridTableStyle
        ' The mapping name has to match the table name "detCobranza", or the grid ignores this
        ' style.
        ts1.MappingName = "detCobranza"
        ts1.AlternatingBackColor = Color.LightGray

        Dim cs As DataGridColumnStyle
        cs = New DataGridTextBoxColumn
        cs.MappingName = "Lin"
        cs.HeaderText = "Lin"

        ' A width of 0 keeps the Lin line number in the table but hides it in the grid.
        cs.Width = 0
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Cuota"
        cs.HeaderText = "Cuota"
        cs.Width = 50
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Importe"
        cs.HeaderText = "Importe"
        cs.Width = 100
        ts1.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.MappingName = "Vencimiento"
        cs.HeaderText = "Vencimiento"
        cs.Width = 100
        ts1.GridColumnStyles.Add(cs)

        ts1.SelectionBackColor = Color.PaleGreen

        DgCuotas.ReadOnly = True
        ' Old styles are cleared first, so repeated installment generation does not pile up
        ' duplicate styles.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(ts1)

    End Function

    Private Sub btnRefrescarSaldoCliente_Click(sender As Object, e As EventArgs) Handles btnRefrescarSaldoCliente.Click
        ' Refreshing the balance simply re-runs the customer validation.
        TextBox4_Validated(Nothing, Nothing)
    End Sub
    Private Sub TextBox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.TextChanged
        ' Typing a known condition code selects the matching radio button, whose handler then sets
        ' the payment mode. Other codes leave the selection unchanged.
        If TextBox16.Text = "001" Then
            RadioButton1.Checked = True 'Contado
        ElseIf TextBox16.Text = "002" Then
            RadioButton2.Checked = True 'Credito
        End If
    End Sub
    Private Sub TextBox16_LostFocus(sender As Object, e As EventArgs) Handles TextBox16.LostFocus
        TextBox4.Focus()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' The sale code must be numeric; otherwise CLng throws, and the catch block reports
            ' the error.
            Dim codVenta As String = CStr(CLng(TextBox1.Text))
            ' Sending happens only when the document's ESTADOSET reads "aprobado", in any letter
            ' case. Its CDC from the same table identifies the document to DocumentoAprobado.
            If sentFuncion.Descripcion_Tabla("ESTADOSET", "VENTASDE", "CODVENTA = " + codVenta + "-----------", 1, EmpCodigo).ToLower = "aprobado" Then
                Mensaje("Se esta enviando el correo...")
                ' The button is disabled during the send and enabled again on success or on any
                ' exception.
                Button1.Enabled = False
                Dim ventaDE As New FacturacionElectronica.VentaDE(EmpCodigo)
                ventaDE.DocumentoAprobado(sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " + codVenta + "-----------", 1, EmpCodigo))
                Button1.Enabled = True
            Else
                Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
            End If

        Catch ex As Exception
            Button1.Enabled = True
            Mensaje("No se pudo enviar el correo: " & ex.Message)
        End Try

    End Sub
End Class
End Namespace
