' Prints sale invoices through Crystal reports, spreads a global discount percentage over the sale
' lines, and runs the product, sale and price lookups for the sales form. The three Imprimir
' methods ask for confirmation and run confirmarImpresiondescuento when porcen is above zero. They
' then hand off to ImpAutofactura, Impfactura or Impfactura350, which build a report from the sale
' code in TextBox1. State is shared through form fields: nomImpresora holds the chosen printer
' across calls, porcen holds the discount, and the search methods leave their result in
' Campo_clave_tablas for the caller to read right after the dialog closes.
Imports Funcion.Funcion
Imports Funcion.Sistema
Imports MetroFramework
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints without a printer dialog. The printer comes from nomImpresora, or, when that is
    ''' empty, from the record that sentdetpc.Ultimo returns for TextBox3.Tag and this machine's IP.
    ''' Since nomImpresora is a form field, a printer chosen earlier in Impfactura or Impfactura350
    ''' makes the lookup skip.
    ''' </summary>
    Private Sub ImprimirAutoComprobante()
        Dim frmMen As New frmMensaje
        frmMen.lblMensaje.Text = "Desea imprimir este Comprobante"
        frmMen.ShowDialog()
        If frmMen.DialogResult = DialogResult.Yes Then
            Mensaje("Imprimiendo formato Factura")
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            If nomImpresora = "" Then
                Try
                    ' If several rows come back, the last one read wins. Read errors are swallowed
                    ' and the reader is still closed; if Ultimo itself throws, the outer Catch
                    ' swallows it and nomImpresora stays empty.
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
            ' Checked again because the lookup above can fail silently or return no row.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpAutofactura(nomImpresora)
            End If
        End If
        frmMen.Dispose()
    End Sub
    ''' <summary>
    ''' Same confirmation flow as ImprimirAutoComprobante, but Impfactura lets the user pick the
    ''' printer, so no stored printer is looked up here.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim frmMen As New frmMensaje
        frmMen.lblMensaje.Text = "Desea imprimir este Comprobante"
        frmMen.ShowDialog()
        If frmMen.DialogResult = DialogResult.Yes Then
            Mensaje("Imprimiendo formato Factura")
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            Impfactura()

        End If
        frmMen.Dispose()
    End Sub
    ''' <summary>
    ''' Same confirmation flow, handing off to Impfactura350.
    ''' </summary>
    Private Sub ImprimirComprobante350()
        Dim frmMen As New frmMensaje
        frmMen.lblMensaje.Text = "Desea imprimir este Comprobante"
        frmMen.ShowDialog()
        If frmMen.DialogResult = DialogResult.Yes Then
            Mensaje("Imprimiendo formato Factura")
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            Impfactura350()

        End If
        frmMen.Dispose()
    End Sub

    ''' <summary>
    ''' Prints one copy of every page straight to the named printer. In Crystal's PrintToPrinter, a
    ''' start and end page of 0 means the whole report.
    ''' </summary>
    Public Sub ImpAutofactura(ByVal nomImpresora As String)
        Dim sis As New Funcion.Sistema
        Dim reporte As New SentInformes.Informes
        Dim sRptPath As String
        sRptPath = sis.AppPath(False)
        Dim Report As impFacturaNuevoFormato2

        Dim rptPath As String

        Try
            ' Drops a trailing bin folder so the schema is found in the application folder. For
            ' example "C:\App\bin" ends in "bin", loses its last 4 characters to give "C:\App",
            ' and becomes "C:\App\DsBalance.xsd". The Try has no Catch, so a Substring error on a
            ' path shorter than 3 characters still propagates.
            rptPath = sRptPath.Substring(sRptPath.Length - 3, 3)
            If rptPath = "bin" Then
                sRptPath = sRptPath.Substring(0, sRptPath.Length - 4)
            End If
        Finally

        End Try
        Report = New impFacturaNuevoFormato2

        sRptPath = sRptPath + "\DsBalance.xsd"
        ' The data set is filled by reporte.impFacturaNuevoFormato2 for the sale code in TextBox1,
        ' rounded to canDecimales.
        Report.SetDataSource(reporte.impFacturaNuevoFormato2(sRptPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        Report.PrintOptions.PrinterName = nomImpresora
        Report.PrintToPrinter(1, False, 0, 0)
        ' The report is closed and disposed only after a successful print; an exception from
        ' PrintToPrinter skips this.
        Report.Close()
        Report.Dispose()
    End Sub

    ''' <summary>
    ''' The data source is set before the page count is asked for, so the dialog can offer the real
    ''' page range. The printer the user picks is stored in nomImpresora, so later automatic prints
    ''' on this form reuse it. The report is closed and disposed whether or not the dialog is
    ''' cancelled.
    ''' </summary>
    Public Sub Impfactura()
        Dim sis As New Funcion.Sistema
        Dim reporte As New SentInformes.Informes
        Dim sRptPath As String
        sRptPath = sis.AppPath(False)
        Dim Report As ImpFac350_23
        Dim desdep As Integer
        Dim hastap As Integer

        Dim rptPath As String

        Try
            rptPath = sRptPath.Substring(sRptPath.Length - 3, 3)
            If rptPath = "bin" Then
                sRptPath = sRptPath.Substring(0, sRptPath.Length - 4)
            End If
        Finally

        End Try
        Report = New ImpFac350_23

        sRptPath = sRptPath + "\DsBalance.xsd"
        ' The PrintDocument only gives the dialog somewhere to keep its settings; printing itself
        ' goes through the report's PrintToPrinter, not through pd.
        Dim pd As New PrintDocument
        PrintDialog1 = New PrintDialog

        PrintDialog1.Document = pd
        Report.SetDataSource(reporte.impFacturaNuevoFormato(sRptPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))

        PrintDialog1.AllowSomePages = True
        PrintDialog1.PrinterSettings.FromPage = 1
        ' GetLastPageNumber makes the engine format the whole report, so a 3-page invoice opens
        ' the dialog at pages 1 to 3.
        PrintDialog1.PrinterSettings.ToPage = Report.FormatEngine.GetLastPageNumber(New CrystalDecisions.Shared.ReportPageRequestContext)

        If (PrintDialog1.ShowDialog = DialogResult.OK) Then
            nomImpresora = PrintDialog1.PrinterSettings.PrinterName
            desdep = PrintDialog1.PrinterSettings.FromPage
            hastap = PrintDialog1.PrinterSettings.ToPage
            Report.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy of the chosen range; picking pages 2 to 3 gives desdep 2
            ' and hastap 3.
            Report.PrintToPrinter(1, False, desdep, hastap)
        End If
        Report.Close()
        Report.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the same ImpFac350_23 report from impFacturaNuevoFormato as Impfactura and follows
    ''' the same dialog, printer and page-range steps.
    ''' </summary>
    Public Sub Impfactura350()
        Dim sis As New Funcion.Sistema
        Dim reporte As New SentInformes.Informes
        Dim sRptPath As String
        sRptPath = sis.AppPath(False)
        Dim Report As ImpFac350_23
        Dim desdep As Integer
        Dim hastap As Integer

        Dim rptPath As String

        Try
            rptPath = sRptPath.Substring(sRptPath.Length - 3, 3)
            If rptPath = "bin" Then
                sRptPath = sRptPath.Substring(0, sRptPath.Length - 4)
            End If
        Finally

        End Try
        Report = New ImpFac350_23

        sRptPath = sRptPath + "\DsBalance.xsd"
        Dim pd As New PrintDocument
        PrintDialog1 = New PrintDialog

        PrintDialog1.Document = pd
        Report.SetDataSource(reporte.impFacturaNuevoFormato(sRptPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))

        PrintDialog1.AllowSomePages = True
        PrintDialog1.PrinterSettings.FromPage = 1
        PrintDialog1.PrinterSettings.ToPage = Report.FormatEngine.GetLastPageNumber(New CrystalDecisions.Shared.ReportPageRequestContext)

        If (PrintDialog1.ShowDialog = DialogResult.OK) Then
            nomImpresora = PrintDialog1.PrinterSettings.PrinterName
            desdep = PrintDialog1.PrinterSettings.FromPage
            hastap = PrintDialog1.PrinterSettings.ToPage
            Report.PrintOptions.PrinterName = nomImpresora
            Report.PrintToPrinter(1, False, desdep, hastap)
        End If
        Report.Close()
        Report.Dispose()
    End Sub

    ''' <summary>
    ''' Reapplies the percentage typed in TxtMoneda17 to every line of detVentas, but only while
    ''' cmdGrabar is enabled and reads "&amp;Grabar". An empty box counts as 0.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                Dim i As Integer
                Dim codigop As Long
                Dim estprodcod As Long
                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If
                porcen = TxtMoneda17.Text
                If detVentas.Rows.Count > 0 Then
                    Dim descuento As Decimal
                    Dim descpro As Decimal
                    Dim precioneto As Decimal
                    Dim precio As Decimal
                    Dim cant As Decimal
                    Dim iva As Decimal
                    Dim ofertacontrol As Boolean = True
                    ' Worked example with 0 decimals: cantidad 2, precioventabruto 100 and porcen
                    ' 10 give descpro 10, Descuento 20 and precioventaneto 90.
                    For i = 0 To detVentas.Rows.Count - 1
                        codigop = detVentas.Rows(i)("codproducto")
                        estprodcod = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codigop, EmpCodigo)
                        ' An offer item met while a discount is being applied restarts the loop
                        ' at 0%. With 0% the loop runs through and clears the discount on every line.
                        If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", estprodcod, EmpCodigo) = "OFE" Then
                            If porcen > 0 Then
                                ofertacontrol = False
                                porcen = 0
                                ' Setting i to -1 makes Continue For's increment land on row 0.
                                ' With porcen now 0, the offer check no longer fires, so the
                                ' restart happens at most once.
                                i = -1
                                Continue For
                            End If
                        End If
                        cant = detVentas.Rows(i)("cantidad")

                        precio = detVentas.Rows(i)("precioventabruto")
                        descpro = (precio * porcen) / 100
                        descpro = Math.Round(descpro, canDecimales)
                        descuento = ((cant * precio) * porcen) / 100
                        descuento = Math.Round(descuento, canDecimales)

                        detVentas.Rows(i)("PorDesc") = porcen
                        detVentas.Rows(i)("Descuento") = descuento
                        detVentas.Rows(i)("precioventaneto") = detVentas.Rows(i)("precioventabruto") - descpro
                        ' Tax is recalculated only on lines that already carry iva above 0; lines
                        ' with 0 stay untaxed.
                        If detVentas.Rows(i)("iva") > 0 Then
                            ' When TextBox11 holds 1, the net price is treated as tax-included and
                            ' the tax part is removed. With poriva 10, the 90 above becomes 90 /
                            ' 1.1 = 81.82, rounded to 82 with 0 decimals, and iva becomes 2 × 82 ×
                            ' 10 / 100 = 16.4, which is left unrounded.
                            If TextBox11.Text = 1 Then
                                precioneto = Math.Round(detVentas.Rows(i)("precioventaneto") / ((100 + detVentas.Rows(i)("poriva")) / 100), canDecimales)
                                detVentas.Rows(i)("precioventaneto") = precioneto
                            End If
                            iva = (cant * detVentas.Rows(i)("precioventaneto") * detVentas.Rows(i)("poriva")) / 100
                            detVentas.Rows(i)("iva") = iva
                        End If
                        ' Totals are recomputed after every row, so the last call reflects all
                        ' lines.
                        MakeTotales()

                    Next

                    ' At this point every line already carries 0% from the restart. The warning
                    ' then clears porcen and the box so the user must enter a new value.
                    If Not ofertacontrol Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = Nothing
                        TxtMoneda17.Text = ""
                        TxtMoneda17.Focus()
                    End If


                End If
            End If
        End If
    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Old bindings are cleared first because WinForms throws when a second binding is added to the
    ''' same Text property. If the search is cancelled, Campo_clave_tablas stays 0 and that value is
    ''' used for the barcode query.
    ''' </summary>
    Public Sub buscar()
        Dim ds As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub
    ''' <summary>
    ''' Sets the shared search fields (code, description, number and table with a LINEA join) before
    ''' opening BuscarCodigo, and restricts it to the current company. The chosen code is left in
    ''' Campo_clave_tablas, which stays 0 on cancel.
    ''' </summary>
    Public Sub buscar_producto()
        Dim frm As New BuscarCodigo
        Dim sis As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        frm.sentencia_where = "P.CODEMPRESA = "
        frm.Text = "Producto"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametro As parametros
            parametro = frm.ResultadoBusqueda
            Campo_clave_tablas = parametro.CodBuscar
        End If
        frm.Dispose()
    End Sub
    Private Sub BuscarProductos()
        Dim cant As String = TxtMoneda1.Text
        ' Turns the local number format into a dot-decimal string, e.g. "1.234,5" to "1234.5"; a
        ' bare "0" becomes "1".
        cant = cant.Replace(".", "")
        cant = cant.Replace(",", ".")
        If cant = "0" Then cant = "1"
        ' The product grid is grouped by P.CODPRODUCTO, so the other columns use MAX or SUM. Only
        ' active products with a price in the list whose NUMLISTA is '2' are shown. Stock is
        ' summed across PRODUCTOSUCURSAL rows, shows '0' when there is none, and is formatted with
        ' CANDECIMALESCANTIDAD decimals. Price and last cost are multiplied by the IVA coefficient
        ' and formatted with canDecimales.
        Buscar_Tabla_Ultimo(" PRODUCTOS P WITH (NOLOCK) " &
                        vbCrLf & " LEFT OUTER JOIN PRODUCTOSUCURSAL PS WITH (NOLOCK) ON P.CODPRODUCTO = PS.CODPRODUCTO " &
                        vbCrLf & " INNER JOIN IVA I WITH (NOLOCK) ON P.CODIVA = I.CODIVA " &
                        vbCrLf & " LEFT OUTER JOIN PRECIO PR WITH (NOLOCK) ON P.CODPRODUCTO = PR.CODPRODUCTO " &
                        vbCrLf & " LEFT OUTER JOIN TIPOLISTA TC WITH (NOLOCK) ON PR.CODLISTA = TC.CODLISTA",
                        "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos",
                        " TC.NUMLISTA = '2' AND P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ",
                        "P.CODPRODUCTO", "",
                        "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," + CANDECIMALESCANTIDAD + ")),'0')", "Cantidad",
                        "LTRIM(STR(MAX(PR.PRECIOVENTA) * max(i.coheficiente),18," & canDecimales & ")) ", "Precio " + StrConv(TextBox6.Text.Trim, vbProperCase) + "",
                        "LTRIM(STR( ISNULL(max(P.ULTIMOCOSTO)*max(i.coheficiente),0),18," & canDecimales & "))", "Ultimo Costo",
                        "MAX(RTRIM(P.CODIGOORIGINAL))", "COD.ORIGINAL")


        ' On a pick, TextBox9 and TextBox10 get the number and description that the search left in
        ' the shared fields.
        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub
    Public Sub BuscarXNumero()
        ModuloCodigo = "Ver buscador venta completo"
        ' When Entrar_OpciondeMenu returns 0, the sale search only lists sales from two calendar
        ' years before the current one onward, and shows NUMVENTA alone. Otherwise every year is
        ' listed, and each sale number is prefixed with its NUMREMISION when there is one.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            Buscar_Tabla_Ultimo(" VENTAS V WITH (NOLOCK) " &
                                vbCrLf & " INNER JOIN TIPOCOMPROBANTE TC WITH (NOLOCK) ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                                vbCrLf & " INNER JOIN CLIENTES C WITH (NOLOCK) ON V.CODCLIENTE = C.CODCLIENTE " &
                                vbCrLf & " INNER JOIN VENDEDOR VEN WITH (NOLOCK) ON V.CODVENDEDOR = VEN.CODVENDEDOR ",
                                " V.NUMVENTA", "V.CODVENTA", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Buscar Venta",
                                "YEAR(V.FECHAVENTA) >= (YEAR(GETDATE())-2) AND V.CODEMPRESA = ",
                                "", "",
                                "TC.NUMTIPOCOMPRO", "Tipo Comprobante",
                                "RTRIM(C.APELLIDO)", "Cliente",
                                "ISNULL(C.RUC,'')", "RUC",
                                "ISNULL(VEN.DESVENDEDOR,'')", "Vendedor")
        Else

            Buscar_Tabla_Ultimo(" VENTAS V WITH (NOLOCK) " &
                                vbCrLf & " INNER JOIN TIPOCOMPROBANTE TC WITH (NOLOCK) ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                                vbCrLf & " INNER JOIN CLIENTES C WITH (NOLOCK) ON V.CODCLIENTE = C.CODCLIENTE " &
                                vbCrLf & " INNER JOIN VENDEDOR VEN WITH (NOLOCK) ON V.CODVENDEDOR = VEN.CODVENDEDOR ",
                                " LTRIM(ISNULL(RTRIM(V.NUMREMISION), '') + ' ' + (V.NUMVENTA))", "V.CODVENTA", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Buscar Venta",
                                " V.CODEMPRESA = ",
                                "", "",
                                "TC.NUMTIPOCOMPRO", "Tipo Comprobante",
                                "RTRIM(C.APELLIDO)", "Cliente",
                                "ISNULL(C.RUC,'')", "RUC",
                                "ISNULL(VEN.DESVENDEDOR,'')", "Vendedor")

        End If
        ' After a pick, this loads the header bindings, the detail lines and the customer balance,
        ' in that order, and then moves the navigation binding to the row of dtcodigo holding the
        ' same codventa.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDetalle()
            saldocliente()
            Dim registro As Long
            ' The counter is 1-based and Exit For keeps its value, so a match on the third row
            ' gives registro 3 and Position 2. Without a match, registro ends at Count + 1.
            For registro = 1 To dtcodigo.Rows.Count
                If dtcodigo.Rows(registro - 1)("codventa") = Campo_clave_tablas Then
                    Exit For
                End If
            Next
            Me.BindingContext(dsRecorrer, "Table").Position = registro - 1
        End If
    End Sub

    ''' <summary>
    ''' Generic form of buscar_producto: the table, description, code and number fields come from
    ''' the arguments, and no company filter is set. The key is reset to "0" before the dialog, so a
    ''' cancel leaves Campo_clave_tablas at "0".
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim frm As New BuscarCodigo
        Dim sis As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        frm.Text = nombre_tabla
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametro As parametros
            parametro = frm.ResultadoBusqueda
            Campo_clave_tablas = parametro.CodBuscar
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Picks the product's price for list CODIGO_LISTA in up to five passes over its price rows,
    ''' from strictest to loosest. Pass 1 needs the sale currency (TextBox6.Tag) and the priority in
    ''' TextBox14.Tag; pass 2 needs only the sale currency; passes 3 and 4 take TextBox15.Tag or
    ''' TextBox16.Tag currencies and convert them; pass 5 takes any currency and converts it. The
    ''' result goes to preciofactura, and it is 0 when no row matches the list.
    ''' </summary>
    Public Sub verPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim indexFilaPrecio As Integer
        Dim i As Integer
        Dim precioventa As Decimal
        Dim cotventa As Decimal
        Dim coteproducto As Decimal
        Dim precioproducto As Decimal
        Dim codlista As Long
        Dim DsPrecio As DataSet
        Dim codmoneda As Long
        codlista = CODIGO_LISTA
        DsPrecio = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = DsPrecio.Tables("Table")
        precioventa = 0
        indexFilaPrecio = 1
        Do
            For i = 0 To detPrecio.Rows.Count - 1
                ' DecimalPrecio and CotizacionMonedaPrecio run for each row's currency before it
                ' is tested. txtPrecio is overwritten on every visited row, so after a miss it
                ' shows the last row's price.
                codmoneda = detPrecio.Rows(i)("codmoneda")
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)

                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                precioproducto = txtPrecio.Text
                Dim preciotipo As Decimal = detPrecio.Rows(i)("codlista")
                Select Case indexFilaPrecio
                    Case 1
                        If detPrecio.Rows(i)("codlista") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then

                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            precioventa = txtPrecio.Text
                            ' Setting the index to 5 and adding 1 below brings it to 6, which ends
                            ' the Do loop right after the first match.
                            indexFilaPrecio = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then

                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            precioventa = txtPrecio.Text
                            indexFilaPrecio = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then

                            cotventa = TxtMoneda1.Text
                            coteproducto = TxtMoneda24.Text
                            ' Converts by the rate ratio, rounded to canDecimales. For example, a
                            ' price of 10 at a product rate of 7000 and a sale rate of 1 gives
                            ' 70000.
                            txtPrecio.Text = Math.Round((precioproducto * coteproducto) / cotventa, canDecimales)

                            precioventa = txtPrecio.Text
                            indexFilaPrecio = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then

                            cotventa = TxtMoneda1.Text
                            coteproducto = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((precioproducto * coteproducto) / cotventa, canDecimales)

                            precioventa = txtPrecio.Text
                            indexFilaPrecio = 5
                            Exit For
                        End If
                    Case 5
                        ' Pass 5 does not leave the For, so when several rows share the list, the
                        ' last one converted wins.
                        If detPrecio.Rows(i)("CODLISTA") = codlista Then
                            cotventa = TxtMoneda1.Text
                            coteproducto = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((precioproducto * coteproducto) / cotventa, canDecimales)

                            precioventa = txtPrecio.Text
                            indexFilaPrecio = 5
                        End If
                End Select
            Next
            indexFilaPrecio = indexFilaPrecio + 1
        Loop Until indexFilaPrecio > 5
        preciofactura = precioventa
    End Sub

End Class
End Namespace
