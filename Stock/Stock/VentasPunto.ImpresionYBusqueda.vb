' Runs the printing and searching side of the point-of-sale sales form: arrow-key and Enter
' navigation between fields, two-way syncing of radio buttons with the 0/1 flags held in TextBox11
' and TextBox13, loading the company's sales settings, stock checks on quantity entry, invoice and
' remission printing, and product and sale lookups. The radio-button handlers write the flag text
' boxes, whose TextChanged handlers set the buttons back. Because the written values agree, each
' exchange stops after one round. Printing starts in ImprimirComprobante, which resolves the
' printer, picks a report path and then handles the remission note. Lookups open a modal search
' and return the chosen key through the shared field campo_clave_tablas, which callers read once
' the dialog closes.
Option Strict Off
Option Explicit On
Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    'hago referencia  a la clase del presentacion eb la capa de sentencia del vendedores

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        ' Only Up and Down are handled, moving focus to TextBox7 or TextBox18. Every other key
        ' keeps its normal behaviour.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' RadioButton3 maps to TextBox11 = 1 and its absence to 0, but only while saving is
        ' enabled and the detail grid is still empty. Once detail rows exist the flag stays as it
        ' is.
        If cmdGrabar.Enabled = True And detVentasPunto.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0

            Else

                TextBox11.Text = 1
            End If
        Else
            ' The warning appears only in the two save modes, recognised by the button caption. A
            ' caption change, including the ampersand, would silence it.
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentasPunto.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' This mirrors RadioButton3 with the opposite value. When the pair switches, both handlers run
    ''' and write the same TextBox11 value, for example "0" when RadioButton4 becomes checked.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled = True And detVentasPunto.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1

            Else

                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentasPunto.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' opcion is set from RadioButton1 at the end of this handler. When it is 0 on entry, the
        ' document type and flag are left alone and only opcion is updated.
        If opcion <> 0 Then
            If cmdGrabar.Enabled = True Then
                If RadioButton1.Checked = False Then
                    ' Unchecked gives flag 1 and type "FCRE", checked gives flag 0 and "FCON".
                    ' Both set impresion to 2, so a non-electronic document later prints through
                    ' Impfactura.
                    TextBox13.Text = 1
                    TextBox3.Text = "FCRE"
                    impresion = 2
                Else
                    TextBox13.Text = 0
                    TextBox3.Text = "FCON"
                    impresion = 2
                End If
            End If
        End If

        ' TextBox13_TextChanged reads opcion as well, so this value decides whether that handler
        ' pushes the flag back onto the radio buttons.
        If RadioButton1.Checked = True Then
            opcion = 1
        Else
            opcion = 0
        End If


    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' Val turns empty or non-numeric text into 0, so anything other than 1 selects
        ' RadioButton4.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False

        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True

        End If
    End Sub
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' When TextBox13 is 0 or non-numeric, RadioButton1 is selected and the collection rows and
        ' installment grid are cleared as well. Nothing changes while opcion is 0.
        If opcion <> 0 Then
            If Val(TextBox13.Text) = 1 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else

                RadioButton1.Checked = True

                RadioButton2.Checked = False
                ' This resets the installment data whenever the flag returns to 0, so no rows stay
                ' behind from the other mode.
                detCobranza.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing

            End If

        End If

    End Sub
    Private Sub GroupBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GroupBox7.KeyPress

        ' The key character is turned into its code. Enter (13) jumps to TxtMoneda14, and a zero
        ' character is marked handled so it is not processed further.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If KeyAscii = 13 Then
            TxtMoneda14.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If

    End Sub
    ''' <summary>
    ''' The five sales settings for EmpCodigo are read into form-level fields. If several rows come
    ''' back the last one wins, and if none come back the fields keep their earlier values.
    ''' StockNegativo is used later by TxtMoneda3_Validated.
    ''' </summary>
    Public Sub CargarVentasPuntoConfig()
        Try
            dr = sentVentasPunto.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read

                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")

                End While
            Catch exLectura As Exception
                Mensaje(exLectura.Message)
            Finally
                ' The reader is closed in Finally even when reading a field fails. A failure in
                ' BuscarConfiguracion itself is shown by the outer Catch.
                dr.Close()
            End Try
        Catch exConfig As Exception
            Mensaje(exConfig.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Up moves to TxtMoneda4 and Down moves to TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up moves to TextBox3 and Down moves to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows go to TextBox22, and TextBox22 sends both back here, so the arrows toggle
    ''' between these two controls.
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
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' A blank quantity becomes 0 so that the numeric comparisons below can convert it.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        ' This reads the stock of the product held in TextBox9.Tag for the branch in
        ' TextBox17.Tag. If no row comes back, no check is made.
        dr = sentVentasPunto.Producto_Sucursal(Val(TextBox9.Tag), TextBox17.Tag)
        Dim cantidad As Decimal
        Dim cant_factu As Decimal
        cant_factu = TxtMoneda3.Text

        While dr.Read
            cantidad = dr.Item("cantidad")
            ' StockNegativo = 0 means stock may not go negative. A zero balance triggers the first
            ' message whatever the quantity is, even 0.
            If cantidad = 0 And StockNegativo = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                TextBox9.Focus()
            Else
                ' Under Option Strict Off the text is converted to a number for this comparison.
                ' Example: stock 5 and quantity 8 show the shortage message, and focus returns to
                ' the product code without clearing anything.
                If TxtMoneda3.Text > cantidad And StockNegativo = 0 Then
                    Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                End If
            End If


        End While
        dr.Close()


    End Sub
    ''' <summary>
    ''' This asks for confirmation, resolves the printer, prints the sale identified by TextBox1,
    ''' and then deals with the remission note. reImprimir chooses between sending the remission
    ''' electronically (False) and reprinting it locally (True).
    ''' </summary>
    Private Sub ImprimirComprobante(_codVenta As Long, Optional reImprimir As Boolean = False)
        Dim frmMsj = New frmMensaje
        frmMsj.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        frmMsj.cmdSi.Focus()
        frmMsj.ShowDialog()

        If frmMsj.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' nomImpresora is kept on the form, so the lookup runs only while it is still empty.
            ' Lookup errors are swallowed, which leaves it empty and leads to the message below.
            If nomImpresora = "" Then
                'Cargamos la Impresora Predeterminada del Ultimo TipoComprbante Seleccionado
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, TextBox17.Tag)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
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
                ' Electronic document types always take the electronic report, whatever the
                ' impresion value is.
                Dim esElectronico = sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox3.Tag, EmpCodigo)
                If esElectronico = 1 Then
                    ImprimirComprobante2(nomImpresora)
                Else

                    ' Case 0 leaves before the remission step, after disposing the dialog. Cases 1
                    ' and 3 both print a boleta but use different ports, and only case 1 passes
                    ' the "+" logo marker. Any other value prints nothing.
                    Select Case impresion
                        Case 0
                            Mensaje("Seleccione un tipo de impresion")
                            RadioButton5.Focus()
                            frmMsj.Dispose()
                            Exit Sub
                        Case 1
                            Dim _EmpLogo = "+"
                            Dim DesCobrador = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                            puerto = puertoBoleta
                            sentinformes.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, DesCobrador, canDecimales, EmpCodigo, Label37.Text, puerto, NroTimbrado, FechaValidez, _EmpLogo)
                        Case 2
                            Impfactura(nomImpresora)

                        Case 3
                            Dim DesCobrador = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                            puerto = puertoTicket
                            sentinformes.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, DesCobrador, canDecimales, EmpCodigo, Label37.Text, puerto, NroTimbrado, FechaValidez, "")
                    End Select
                End If


            End If

            ' The remission step runs even when no printer was found above. An empty nomImpresora
            ' is then passed on.
            If reImprimir = False Then
                'Imprimir Remisión
                Dim result = MessageBox.Show("Por favor, cambie la hoja de la impresora y presione Aceptar para imprimir la remisión.", "Cambiar hoja de impresora", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If (result = MsgBoxResult.Ok) Then
                    Dim query As String = ""
                    query =
"SELECT R.CODREMISION, R.CODCOMPROBANTE, V.NUMVENTA FROM REMISION R
JOIN VENTAS V ON R.CODVENTA = V.CODVENTA
WHERE R.CODVENTA = " & _codVenta
                    Dim dt As DataTable = sentFuncion.CargarDataTable(query)
                    ' A non-zero row count counts as True here. Only the first remission row for
                    ' the sale is sent.
                    If dt.Rows.Count Then
                        EnviarRemisionElectronica(dt.Rows(0)("CODREMISION"), dt.Rows(0)("CODCOMPROBANTE"), dt.Rows(0)("NUMVENTA"), _codVenta, nomImpresora)
                    End If
                Else

                End If
            ElseIf (reImprimir = True) Then
                Dim result = MessageBox.Show("Por favor, cambie la hoja de la impresora y presione Aceptar para imprimir la remisión.", "Cambiar hoja de impresora", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If (result = MsgBoxResult.Ok) Then
                    ImpRemision(nomImpresora, _codVenta)

                End If
            End If
        End If
        frmMsj.Dispose()

    End Sub

    ''' <summary>
    ''' realiza el envio de la Remision electronica 
    ''' </summary>
    ''' <param name="codRemision">Codigo de la Remision Electronica</param>
    ''' <param name="codComprobante">Codigo de tipo de Comprobante</param>
    ''' <param name="numVenta">Numero de la venta</param>
    ''' <param name="codVenta">Codigo de la venta</param>
    ''' <param name="nomImpresora">el nombre de la impresora donde se imprimio la remision</param>
    Private Sub EnviarRemisionElectronica(codRemision As Long, codComprobante As Integer, numVenta As String, codVenta As Long, nomImpresora As String)
        'obtenemos si el tipo de comporbante es electronico
        Dim comprobanteElectronico As Short = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, Principal.EmpCodigo)
        'si es Comprobante Electronico
        If (comprobanteElectronico = 1) Then
            ' Nothing happens unless the comprobante type is flagged electronic (1).
            Dim dncc As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.NotaRemisionDE(Principal.EmpCodigo, True)
            Mensaje("Se esta iniciando el envio a la SET de este DE")
            'Si el envio es asincrono
            If (FacturacionElectronica.Configuracion.config.Asincrono = 1) Then
                ' The handler is attached to the newly created document object before processing
                ' starts, so NotaRemisionRecibido receives its asynchronous result.
                AddHandler dncc.ProcesarDE.DocumentoElectronicoRecibido, AddressOf Me.NotaRemisionRecibido
                'Creamos el DataTable de donde sacaremos los DE para procesar asincrono
                Dim dtDE As DataTable = FnFE.FuncionFE.makeDataTable(New String() {"CODREMISION"})
                dtDE.Rows.Add(New Object() {codRemision})

                ' The transaction type is the first three characters of numVenta, for example
                ' "ABC1234" gives "ABC". A numVenta shorter than three characters makes Substring
                ' throw.
                Dim TipoTransaccion As String = numVenta.Substring(0, 3)
                dncc.ProcesarDocumentoElectronicoAsincrono(dtDE, TipoTransaccion, codComprobante, 0, True)
            Else
                ' The synchronous path processes the remission code directly, without building a
                ' table.
                dncc.ProcesarDocumentoElectronicoSincrono(codRemision, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This prints the electronic invoice report for the sale code in TextBox1, with its data
    ''' loaded against the DsBalance.xsd schema.
    ''' </summary>
    Public Sub ImprimirComprobante2(nomImpresora As String)

        Dim sistema As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes

        Dim _Dimension As String = sistema.AppPath(False)
        Dim _nick As String

        Try
            ' If the application path ends in "bin", the last four characters ("\bin") are cut
            ' off, so "C:\App\bin" becomes "C:\App". A path shorter than three characters throws,
            ' and with no Catch the error reaches the caller.
            _nick = _Dimension.Substring(_Dimension.Length - 3, 3)

            If _nick = "bin" Then
                _Dimension = _Dimension.Substring(0, _Dimension.Length - 4)
            End If
        Finally

        End Try

        Dim pp As String = _Dimension

        pp = pp & "\" & nombrereport & ".rpt"

        Dim ReportFacturaTicketCopias As CrystalDecisions.CrystalReports.Engine.ReportDocument

        _Dimension = _Dimension & "\DsBalance.xsd"
        ReportFacturaTicketCopias = New ImpFacturaElectronica_

        ReportFacturaTicketCopias.SetDataSource(sentinformes.ImpfacturaautoimpresorDE(_Dimension, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales, TextBox25.Text, "", "", "", 0))

        ' When a debugger is attached, the printer is replaced by a fixed printer name.
        If Debugger.IsAttached Then
            nomImpresora = "PrimoPdf"
        End If
        ReportFacturaTicketCopias.PrintOptions.PrinterName = nomImpresora
        ' This prints one copy, uncollated; page range 0 to 0 means all pages. The report is then
        ' closed and disposed.
        ReportFacturaTicketCopias.PrintToPrinter(1, False, 0, 0)
        ReportFacturaTicketCopias.Close()
        ReportFacturaTicketCopias.Dispose()
    End Sub

    ''' <summary>
    ''' This prints the non-electronic invoice for the sale in TextBox1. It resolves the schema path
    ''' the same way as ImprimirComprobante2.
    ''' </summary>
    Public Sub Impfactura(nomImpresora As String)
        Dim sistema As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes

        Dim _Dimension As String = sistema.AppPath(False)
        Dim _nick As String

        Try
            _nick = _Dimension.Substring(_Dimension.Length - 3, 3)

            If _nick = "bin" Then
                _Dimension = _Dimension.Substring(0, _Dimension.Length - 4)
            End If
        Finally

        End Try

        _Dimension = _Dimension & "\DsBalance.xsd"
        Dim EmoDescripcioApli As String
        Dim EmoRucApli As String
        Dim Promo1 As String
        Dim Promo2 As String
        Dim Promo3 As String
        Dim codtipotarjeta As String

        EmoDescripcioApli = ""
        EmoRucApli = ""
        Promo1 = ""
        Promo2 = ""
        Promo3 = ""

        codtipotarjeta = ""
        ' The card type is looked up only for a positive card-client code.
        If codclientetarjeta > 0 Then
            codtipotarjeta = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODCLIENTE", codclientetarjeta, EmpCodigo)
        End If

        ' cr is declared without a type, so the two report classes are used through late binding.
        Dim cr
        ' Branch codes "008" and "013" take the Copia layout, and every other branch uses the
        ' standard one.
        If TextBox17.Text <> "008" And TextBox17.Text <> "013" Then
            cr = New Reportes.impfacturaultimo350
        Else
            cr = New Reportes.impfacturaultimo350Copia
        End If

        cr.SetDataSource(sentinformes.ImpfacturaCopia(_Dimension, Val(TextBox1.Text), canDecimales, EmpCodigo, EmoDescripcioApli, EmoRucApli, Promo1, Promo2, Promo3))
        cr.PrintOptions.PrinterName = nomImpresora
        ' A print failure shows the full exception text. The report is still closed and disposed,
        ' and the "printing" message still appears.
        Try
            cr.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        cr.Close()
        cr.Dispose()
        Mensaje("Imprimiendo Factura...")

    End Sub
    ''' <summary>
    ''' This reprints the remission note of the given sale from its first REMISION row. If the sale
    ''' has no remission, nothing is printed and the report is just released.
    ''' </summary>
    Private Sub ImpRemision(_nomImpresora As String, _codVenta As Long)
        Dim sistema As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes

        Dim _Dimension As String = sistema.AppPath(False)
        Dim _nick As String

        Try
            _nick = _Dimension.Substring(_Dimension.Length - 3, 3)

            If _nick = "bin" Then
                _Dimension = _Dimension.Substring(0, _Dimension.Length - 4)
            End If
        Finally

        End Try

        Dim dtRemision As DataTable
        Dim dtQuery As String = ""
        dtQuery = "SELECT CODREMISION, NUMREMISION FROM REMISION WHERE CODVENTA = " & _codVenta
        dtRemision = sentFuncion.CargarDataTable(dtQuery)


        _Dimension = _Dimension & "\DsBalance.xsd"
        Dim cr As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' The report created on the line above is replaced straight away by the remission report.
        cr = New impNotaRemisionElectronica

        If dtRemision.Rows.Count Then
            cr.SetDataSource(sentinformes.ImpEntregaMercaderiaElectronicoRemision(_Dimension, Principal.EmpCodigo, Principal.EmpDescripcion, dtRemision.Rows(0)("NUMREMISION"), "", _codVenta, "", "", "", "", "", "", dtRemision.Rows(0)("CODREMISION"), "", "", Principal.SucCodigo))

            cr.PrintOptions.PrinterName = _nomImpresora
            cr.PrintToPrinter(1, False, 0, 0)
        End If
        cr.Close()
        cr.Dispose()
    End Sub
    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        ' This opens the sale search and loads the chosen sale into the form.
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' The product picker runs first. TextBox9 is then rebound to the barcode of the chosen
    ''' product. On cancel the key is 0 and the barcode query still runs with 0.
    ''' </summary>
    Sub buscar()

        'elimino el binding anterior
        Dim dsB As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()
        dsB.Dispose()
        dsB.Clear()
        dsB = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)

        TextBox9.DataBindings.Add(New Binding("Text", dsB, "Table.NUMCODIGO"))


    End Sub
    Sub buscar_producto()
        Dim buscar As New BuscarCodigo
        Dim ffunc As New Funcion.Funcion
        ' The key is reset first so that a cancelled search returns 0.
        campo_clave_tablas = 0

        ' These shared search fields tell BuscarCodigo which columns and table to query: key,
        ' description, visible code and source.
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        buscar.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = "
        buscar.Text = "Producto"
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = buscar.ResultadoBusqueda
            campo_clave_tablas = resultado.CodBuscar
        End If

        buscar.Dispose()
    End Sub
    Sub BuscarXNumero()
        ' Level-1 users search the cash-register branch and see states 0 and 1. Everyone else
        ' searches SucCodigo and sees state 0 only. Both searches are limited to TIPOPRECIO = 2.
        If UsuNivel = 1 Then
            Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE",
                           "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "RTRIM(V.NUMVENTA)", "Buscar Ventas",
                           " V.TIPOPRECIO=2 AND V.ESTADO IN(0,1) AND V.CODSUCURSAL = " & CodSucursalCaja & " AND V.CODEMPRESA = ",
                           "", "", "CLI.NUMCLIENTE", "Codigo Cliente", "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", "Cliente", "", "", "", "")
        Else
            Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE",
                           "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "RTRIM(V.NUMVENTA)", "Buscar Ventas",
                           " V.TIPOPRECIO=2 AND V.ESTADO = 0 AND V.CODSUCURSAL = " & SucCodigo & " AND V.CODEMPRESA = ",
                           "", "", "CLI.NUMCLIENTE", "Codigo Cliente", "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", "Cliente", "", "", "", "")
        End If

        ' Campo_clave_tablas is the same field as campo_clave_tablas, since Visual Basic ignores
        ' case.
        If Campo_clave_tablas <> 0 Then

            Me.TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)

            ' The header bindings are set before the detail is loaded.
            CargarDetalle()
            ' En este bucle se posiciona dentro del DataTable cuando se clickea DATOS ANTERIORES
            Dim RowVista As Long
            Dim RowTabla As Long
            RowVista = dtcodigo.Rows.Count
            RowTabla = 1
            ' This is a linear search for the sale in dtcodigo so that the navigation binding
            ' points at it. Example: codventa values 10, 15 and 20 with key 15 stop at RowTabla 2,
            ' giving position 1.
            Do While RowTabla <= RowVista
                If dtcodigo.Rows(RowTabla - 1)("codventa") = Campo_clave_tablas Then
                    Exit Do
                End If
                RowTabla = RowTabla + 1

            Loop
            ' If nothing matched, RowTabla ends one past the row count, so the requested position
            ' equals the count.
            BindingContext(dsRecorrer, "Table").Position = (RowTabla - 1)
            ' Hasta aqui

        End If
    End Sub

    ''' <summary>
    ''' This is a generic lookup. The caller passes the table and column expressions, and the chosen
    ''' key comes back in campo_clave_tablas.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscar As New BuscarCodigo
        Dim rrm As New Funcion.Funcion
        campo_clave_tablas1 = 0
        campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla


        ' Under Option Strict Off the string "0" is converted to the field's type.
        campo_clave_tablas1 = "0"


        ' No where filter is set on this dialog here. The window title shows the table expression
        ' that was passed in.
        buscar.Text = nombre_tabla


        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = buscar.ResultadoBusqueda
            ' A cancelled search leaves campo_clave_tablas at 0, as campo_clave_tablas1.
            campo_clave_tablas = resultado.CodBuscar
        End If

        buscar.Dispose()
    End Sub
End Class
End Namespace
