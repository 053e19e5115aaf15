' Handles the payment, seller, discount, stock-check and printing steps of the sales form, working
' on the detVentas and detCobranza tables and on form-level state such as porcen, sino, Estado,
' StockNegativo and nomImpresora. The hidden text boxes TextBox8, TextBox11 and TextBox13 hold 0/1
' flags that mirror a check box or a radio-button pair, and the change handler on each side sets
' the other. A discount typed into TxtMoneda17 rewrites every detail line's discount, net price
' and iva, then recalculates totals. ImprimirComprobante later reads porcen and sino and passes
' sino on to the report data through Impfactura. Option Compare Text makes string comparisons
' here, such as "CRE", "OFE", "&Grabar" and "bin", case-insensitive.
Option Compare Text
Imports Funcion.Funcion
Imports BD.BD
Imports CrystalDecisions.Shared
Imports Emailer.Emailer
Imports FacturacionElectronica
Imports System.Data.SqlClient
Imports System.IO

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Sums the Importe column of every detCobranza row into TxtMoneda14, passes that text through
    ''' TextoSQL, reads it back as a Decimal and compares it with the total in TxtMoneda12. For
    ''' example, rows of 60 and 40 give 100, and against a total of 120 the mismatch message is
    ''' shown and focus moves to NumericUpDown1.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim total As Decimal
        Dim Importe As Decimal
        Dim cont, cant As Integer
        Dim Totalfac, TotalCobranza As Decimal
        ' The loop runs from 1 to the row count and reads index cont - 1, so an empty table skips
        ' the loop and leaves the total at 0.
        cant = detCobranza.Rows.Count
        For cont = 1 To cant
            Importe = detCobranza.Rows(cont - 1)("Importe")
            total = total + Importe
        Next
        TxtMoneda14.Text = total
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        TotalCobranza = TxtMoneda14.Text
        Totalfac = TxtMoneda12.Text
        If TotalCobranza <> Totalfac Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Computes the same sum as MakeTotalesCobranza but runs it through TextoText and does no
    ''' comparison with the total in TxtMoneda12, so it only refreshes the displayed figure.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim total2 As Decimal
        Dim contd, cantd As Integer
        cantd = detCobranza.Rows.Count
        For contd = 1 To cantd
            total2 = total2 + detCobranza.Rows(contd - 1).Item("Importe")
        Next
        TxtMoneda14.Text = total2
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
    Private Sub TxtMoneda13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged
    End Sub
    ''' <summary>
    ''' Disables the same four containers that HabilitarPaneles enables, so the two calls must be
    ''' paired to restore the form.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub
    ''' <summary>
    ''' Enter moves on to the discount field. An asterisk (code 42) opens the VENDEDOR lookup and,
    ''' when a key comes back, fills the Tag with the key, the Text with the number and Label29 with
    ''' the description.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda17.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Changing the local KeyAscii has no effect by itself; only e.Handled = True stops the
        ' asterisk from being typed into the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move focus between the neighbouring fields TextBox2 and TxtMoneda17.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Seller code "70" on a "CRE" client is rejected and the form is reset with Nuevo. Any other
    ''' code is looked up only while the save button is enabled and reads "&amp;Grabar".
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If (TextBox7.Text = "70") And (TextBox3.Text = "CRE") Then
            Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
            Call Nuevo()
        Else
            If cmdGrabar.Enabled = True Then
                If cmdGrabar.Text = "&Grabar" Then
                    TextBox7.Text = TextBox7.Text.ToUpper()
                    Label29.Text = ""
                    ' A Tag of 0 means no VENDEDOR row has this number, which the next check
                    ' treats as "code does not exist".
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox7.Focus()
                    Else
                        Dim estadovendedor As Integer = 0
                        ' ISNULL turns a missing state into 0, so only a state of exactly 1 blocks
                        ' the seller and resets the form.
                        estadovendedor = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                        If estadovendedor = 1 Then
                            Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                            MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                            Call Nuevo()
                            Exit Sub
                        Else
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The Enter branch does nothing, so e.Handled is set only for a character code of 0.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Keeps TextBox8 and Estado in step with the check box. TextBox8_TextChanged sets Checked back
    ''' to the same value, which raises no further event, so the two handlers do not loop.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Val of the trimmed text means anything other than 1, including non-numeric text,
        ' unchecks the box.
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox18, and arrow keys are handled in TxtMoneda17_KeyDown.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The TextBox11 flag (1 when RadioButton3 is checked) can only be changed before any detail
    ''' line exists. After that the radio button still moves, but TextBox11 keeps its old value and
    ''' a warning is shown.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled = True And ((cmdGrabar.Text = "&Grabar") Or (cmdGrabar.Text = "&GrabarMod.")) Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the inverse of RadioButton3's handler, so toggling the pair fires both handlers and
    ''' they agree on one value for TextBox11.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled = True And ((cmdGrabar.Text = "&Grabar") Or (cmdGrabar.Text = "&GrabarMod.")) Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes TextBox13 as 0 when RadioButton1 is checked and 1 otherwise, and only while saving is
    ''' enabled.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unchecking RadioButton2 also clears the payment details through LimpiaFormaPago.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Drives the radio pair from the stored flag. Setting the radios fires their CheckedChanged
    ''' handlers, which write the same value back, so the cycle stops.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Here Val is applied without Trim; a value of 1 selects RadioButton2, and any other value
    ''' selects RadioButton1.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Enter inside GroupBox7 sends focus to the payment total field TxtMoneda14.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda14.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Loads sales settings from the reader. If several rows come back, the last row wins.
    ''' Exceptions are swallowed, so on failure the fields keep their earlier values.
    ''' </summary>
    Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read()
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                    VencimientoFactura = dr("VencimientoFactura")
                End While
            Catch ex As Exception
            Finally
                ' Closing in Finally releases the shared dr reader even when reading a column
                ' fails.
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' NumericUpDown1 and TextBox22 send both Up and Down to each other, so arrows only toggle
    ''' between these two fields.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checks the quantity against stock. An empty entry becomes 0, which then fails the
    ''' greater-than-zero test; the reader opened on the next lines is closed before that early
    ''' exit.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        Dim CodProducto As Long = Val(TextBox9.Tag)
        Dim CodSucursal As Long = TextBox17.Tag
        dr = sentVentas.Producto_Sucursal(CodProducto, CodSucursal)
        Dim Cantidad As Decimal
        Dim Cantvariable As Decimal = CType(TxtMoneda3.Text, Decimal)
        If Not Cantvariable > 0 Then
            Mensaje("Verifique la cantidad debe ser mayor a 0 ")
            TxtMoneda3.Focus()
            dr.Close()
            Exit Sub
        End If
        ' exprod is the product's total existence for the company, while the reader gives the
        ' quantity at the branch in TextBox17.Tag.
        Dim exprod As Decimal = sentVentas.ExistenciaTotalProducto(TextBox9.Tag, EmpCodigo)
        ' Stock checks run only when actualizaStockTxt holds "1".
        If actualizaStockTxt.Text = "1" Then
            While dr.Read()
                Cantidad = dr("cantidad")
                ' With StockNegativo 0, the branch must have positive stock that covers the
                ' requested quantity, otherwise focus goes back to the product field.
                If StockNegativo = 0 Then
                    If Cantidad <= 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    Else
                        ' Comparisons between the text and Decimal values rely on implicit
                        ' conversion of the text to a number.
                        If TxtMoneda3.Text > Cantidad Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                        End If
                    End If
                Else
                    ' Example with branch stock 5 and total 12: a quantity of 15 takes this path,
                    ' exceeding all stock; a quantity of 8 skips it and takes the partial path
                    ' below.
                    If (TxtMoneda3.Text > exprod) Then
                        confirmarVentaMercaderiaSinStock2(exprod)
                        ' Continues unless the answer in sino was declined, and calls
                        ' verexistencias only for a selected product (Tag above 0) with
                        ' EstadoDetalle 0.
                        If (sino = "SI") Or (sino = "") Then
                            If (TextBox9.Tag > 0) And (EstadoDetalle = 0) Then
                                Call verexistencias(TextBox9.Tag)
                            End If
                        End If
                    End If
                    ' Covers a quantity above the branch stock but within the company total.
                    ' Declining here clears the detail line.
                    If (TxtMoneda3.Text > Cantidad) And (TxtMoneda3.Text <= exprod) Then
                        confirmarVentaMercaderiaSinStockParcial(Cantidad, exprod)
                        If (sino = "SI") Or (sino = "") Then
                            If (TextBox9.Tag > 0) And (EstadoDetalle = 0) Then
                                Call verexistencias(TextBox9.Tag)
                            End If
                        Else
                            limpiarDetalle()
                            TextBox9.Focus()

                        End If
                    End If
                End If
            End While
        End If
        dr.Close()
    End Sub
    ''' <summary>
    ''' Asks whether to print. It resets sino, lets confirmarImpresiondescuento set it when porcen
    ''' is above 0, loads the printer names configured for this voucher, machine, company and
    ''' branch, then prints through Impfactura.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim frmMsg As New frmMensaje
        frmMsg.lblMensaje.Text = "Desea imprimir este Comprobante"
        frmMsg.ShowDialog()
        If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            Try
                dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    While dr.Read()
                        nomImpresora = dr("impresora")
                        nomImpresora2 = dr("impresora2")
                    End While
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
            End Try
            ' If the reader returns no rows, nomImpresora keeps whatever value an earlier call
            ' left in it.
            If (nomImpresora = "") Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If
        End If
        frmMsg.Dispose()
    End Sub
    ''' <summary>
    ''' Locates the report next to the application. A trailing "bin" and its separator are removed,
    ''' so "C:\App\bin" becomes "C:\App". The report file is built from nombrereport plus ".rpt",
    ''' and DsBalance.xsd is read from the same folder.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String)

        Dim objSistema As New Funcion.Sistema
        Dim objinfo As New SentInformes.Informes
        Dim path As String
        Dim ArchivoXSD As String
        path = objSistema.AppPath(False)
        Dim rptdoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try
            Dim Ultimo_caracteres As String = path.Substring(path.Length - 3, 3)
            If Ultimo_caracteres = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        ArchivoXSD = path

        path = path & "\" & nombrereport & ".rpt"
        rptdoc = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        rptdoc.Load(path)
        ArchivoXSD = ArchivoXSD & "\DsBalance.xsd"
        ' The report data is built from the voucher number in TextBox1, the decimal setting,
        ' TextBox22 and the sino answer gathered before printing.
        rptdoc.SetDataSource(objinfo.ImpfacturaNUEVO(ArchivoXSD, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, TextBox22.Text, sino))
        rptdoc.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy; start and end pages of 0 print the whole report.
        rptdoc.PrintToPrinter(1, False, 0, 0)
        rptdoc.Close()
        rptdoc.Dispose()
    End Sub

    ''' <summary>
    ''' Applies a discount percentage to every detail line, only in new-record mode. Empty becomes
    ''' 0, and anything above 100 is rejected.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If
                porcen = TxtMoneda17.Text
                If TxtMoneda17.Text > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    TxtMoneda17.Focus()
                    Exit Sub
                End If
                autorizadescu = 1
                ' With tipoprecio 1 the limit is MaximoDescuento alone; otherwise
                ' PorcientoDescuento is added. For example, 5 plus 10 allows up to 15, and 20
                ' files an authorization request and stops.
                If tipoprecio = 1 Then
                    If porcen > sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                        sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, _
                                                                     TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, False, False, True)
                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                Else
                    If porcen > PorcientoDescuento + sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                        sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, _
                                                                     TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, False, False, True)
                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If
                If detVentas.Rows.Count > 0 Then
                    Dim i As Integer
                    Dim cant As Integer
                    Dim cantidad As Decimal
                    Dim precio As Decimal
                    Dim descuento_uni As Decimal
                    Dim preciomasdesc As Decimal
                    Dim descuentoT_uni As Decimal
                    Dim iva As Decimal
                    Dim codprod As Long
                    Dim codestadel As Long
                    Dim codestado As String
                    Dim vuelta As Boolean = True
                    cant = detVentas.Rows.Count - 1
                    For i = 0 To cant
                        codprod = detVentas.Rows(i)("codproducto")
                        codestadel = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codprod, EmpCodigo, True)
                        codestado = sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestadel, EmpCodigo, True)
                        ' Any line whose product state is "OFE" forbids a nonzero discount, so
                        ' every line is then written with no discount.
                        If codestado = "OFE" Then
                            If porcen > 0 Then
                                vuelta = False
                                porcen = 0
                                Exit For
                            End If
                        End If
                    Next
                    ' Example: quantity 3, price 100, 10%: unit discount 10, line discount 30, net
                    ' 90. With TextBox11 at 1 and poriva 10, the net becomes 90 / 1.1 = 81.82 at 2
                    ' decimals, and iva = 3 × 81.82 × 10 / 100 = 24.546, unrounded.
                    For i = 0 To cant
                        cantidad = detVentas.Rows(i)("cantidad")
                        precio = detVentas.Rows(i)("precioventabruto")
                        descuento_uni = (precio * porcen) / 100
                        ' Unit and line discounts are each rounded separately to canDecimales, so
                        ' the line discount can differ from quantity times the rounded unit
                        ' discount.
                        descuento_uni = Math.Round(descuento_uni, canDecimales)
                        descuentoT_uni = (cantidad * precio * porcen) / 100
                        descuentoT_uni = Math.Round(descuentoT_uni, canDecimales)
                        detVentas.Rows(i)("PorDesc") = porcen
                        detVentas.Rows(i)("Descuento") = descuentoT_uni
                        detVentas.Rows(i)("precioventaneto") = detVentas.Rows(i)("precioventabruto") - descuento_uni
                        ' Lines with a poriva of 0 keep their existing iva value, because the
                        ' column is written only inside this branch.
                        If detVentas.Rows(i)("poriva") > 0 Then
                            If TextBox11.Text = 1 Then
                                ' When TextBox11 is 1, the poriva share is divided out of the net
                                ' price, turning a price that includes it into a base price.
                                preciomasdesc = Math.Round(detVentas.Rows(i)("precioventaneto") / ((100 + detVentas.Rows(i)("poriva")) / 100), canDecimales)
                                detVentas.Rows(i)("precioventaneto") = preciomasdesc
                            End If
                            iva = (cantidad * detVentas.Rows(i)("precioventaneto") * detVentas.Rows(i)("poriva")) / 100
                            If iva <= 0 Then
                                iva = iva
                            End If
                            detVentas.Rows(i)("iva") = iva

                        End If
                        ' Totals are recalculated after every line.
                        MakeTotales()
                    Next
                    ' After the lines are reset to no discount, the field is cleared and focus is
                    ' returned for a new entry.
                    If vuelta = False Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = 0
                        TxtMoneda17.Text = ""
                        TxtMoneda17.Focus()
                    End If
                End If

            End If

        End If
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Runs the product search, then binds TextBox9's Text to the NUMCODIGO column of the row
    ''' found. Clearing the bindings first avoids binding the Text property twice, which WinForms
    ''' rejects.
    ''' </summary>
    Sub buscar()
        Dim ds As New DataSet
        Call buscar_producto()
        TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub
    ''' <summary>
    ''' Sets the shared search fields (key column, description expression, code column and joined
    ''' tables) that BuscarCodigo reads. Campo_clave_tablas is reset to 0 first, so a cancelled
    ''' search leaves it at 0.
    ''' </summary>
    Sub buscar_producto()
        Dim buscador As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscador.sentencia_where = "P.CODEMPRESA = "
        buscador.Text = "Producto"
        buscador.ShowDialog()
        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = buscador.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        buscador.Dispose()
    End Sub

End Class
End Namespace
