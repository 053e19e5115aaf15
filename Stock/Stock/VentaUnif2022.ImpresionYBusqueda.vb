' Handles the sale form's supporting work: loading sales configuration, arrow-key focus moves, the
' stock check run when a quantity is validated, invoice printing through Crystal Reports, discount
' validation with authorization requests, and product and sale lookups. Option Compare Text makes
' every string comparison here case-insensitive, so checks such as "bin", "CON", "CRE" and
' "&Grabar" match any letter case. The members share form-level state: the reader dr is reused by
' each query, sino carries a dialog answer into later checks and into the invoice report, and
' nomImpresora is cached between print requests. CargarVentasConfig must run first, because
' StockNegativo and PorcientoDescuento steer the later stock and discount rules.
Option Compare Text

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

#Region "Utilidades"

    ''' <summary>
    ''' Reads the company's sales configuration into form fields; if several rows come back the last
    ''' one wins, and any error is swallowed, leaving earlier values in place.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                Do While dr.Read
                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                    Txt_Transaccion.Tag = dr.Item("CODTIPOTRANSACCION")
                    Codindicadorpresencia = dr.Item("CODINDICADORPRESENCIA")
                Loop
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
        End Try

        ' An advance-payment sale always uses transaction type 9, whatever the configuration row
        ' said.
        If VentaAnticipo Then
            Txt_Transaccion.Tag = 9
        End If


        ' When no transaction type was set, the user is told to fix the configuration instead of
        ' looking up a description for code 0.
        If Txt_Transaccion.Tag <> 0 Then
            ' Both lookups key on the stored code: the first fills the box with the type's number,
            ' the second the label with its description.
            Txt_Transaccion.Text = sentfuncion.Descripcion_Tabla("NUMTIPOTRANSACCION", "TIPOTRANSACCION", "CODTIPOTRANSACCION", Txt_Transaccion.Tag, EmpCodigo, True)
            LblTipoTransaccion.Text = sentfuncion.Descripcion_Tabla("DESTIPOTRANSACCION", "TIPOTRANSACCION", "CODTIPOTRANSACCION", Txt_Transaccion.Tag, EmpCodigo, True)
        Else
            Mensaje("Verifique tipo de transacción en configuración de ventas")
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus between the price, this box and the taxed detail field, so the
    ''' user can walk the detail line without the mouse.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda31.KeyDown, TxtDetalleExenta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtProductoPrecio.Focus()
            Case Keys.Down
                TxtDetalleGravada.Focus()
        End Select
    End Sub


    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFechaVenta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtNumVenta.Focus()
            Case Keys.Down
                TxtPresupuestoCompro.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows send focus to TextBox22, and TextBox22's handler sends it back, so the arrow
    ''' keys toggle between these two groups.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown2.KeyDown, NumericUpDown3.KeyDown, NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown, TextBox13.KeyDown, TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks a newly entered quantity against branch and company stock and, when stock is short,
    ''' asks the user whether to go on.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda28.Validated, TxtCantidad.Validated

        ' A quantity typed before any product was chosen (Tag 0) is wiped and nothing else is
        ' checked.
        If Me.TxtCantidad.Text <> "" Then
            If Me.TxtProducto.Tag = 0 Then
                Me.TxtCantidad.Text = ""
                Exit Sub
            End If
        End If

        Dim cantstock, cantstockxSuc As Decimal
        Dim cadena As String
        Dim cantidad_solicitada As Decimal

        ' An empty quantity becomes 0, which then fails the greater-than-zero test below and shows
        ' the quantity message.
        If Me.TxtCantidad.Text = "" Then
            Me.TxtCantidad.Text = 0
        End If

        ' The reader is opened before the Try so that the Finally block always closes it, even
        ' when the quantity is rejected.
        dr = sentVentas.Producto_Sucursal(Val(Me.TxtProducto.Tag), SucCodigo)
        Try


        cantidad_solicitada = Me.TxtCantidad.Text
        If cantidad_solicitada > 0 Then
            cadena = Me.TxtCantidad.Text
            ' Company-wide stock is fetched once; the per-branch amount comes from each row of the
            ' reader.
            cantstock = sentVentas.ExistenciaTotalProducto(Me.TxtProducto.Tag, EmpCodigo)

            ' Stock is only checked when actualizaStockTxt holds "1"; otherwise any positive
            ' quantity passes.
            If Me.actualizaStockTxt.Text = "1" Then

                Do While dr.Read
                    cantstockxSuc = dr.Item("cantidad")

                    ' With negative stock disallowed, the user is warned and sent back to the
                    ' product, but the quantity stays in the box.
                    If StockNegativo = 0 Then
                        If cantstockxSuc <= 0 Then
                            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            Me.TxtProducto.Focus()
                        Else
                            If Me.TxtCantidad.Text > cantstockxSuc Then
                                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                                Me.TxtProducto.Focus()
                            End If

                        End If
                    Else
                        ' With negative stock allowed, a quantity above all company stock opens
                        ' the warning; "SI" or an empty answer leads to the stock view when the
                        ' product is set and EstadoDetalle is 0.
                        If Me.TxtCantidad.Text > cantstock Then
                            confirmarVentaMercaderiaSinStock2(cantstock)
                            If sino = "SI" Or sino = "" Then
                                If Me.TxtProducto.Tag > 0 And EstadoDetalle = 0 Then Call Verexistencias(Me.TxtProducto.Tag)
                            End If
                        End If

                        ' Branch short but company stock enough: for example branch 3, company 10,
                        ' quantity 5 shows 3 here and 7 elsewhere; any answer other than "SI" or
                        ' empty clears the detail line.
                        If Me.TxtCantidad.Text > cantstockxSuc And Me.TxtCantidad.Text <= cantstock Then
                            confirmarVentaMercaderiaSinStockParcial(cantstockxSuc, cantstock)
                            If sino = "SI" Or sino = "" Then
                                If Me.TxtProducto.Tag > 0 And EstadoDetalle = 0 Then Call Verexistencias(Me.TxtProducto.Tag)
                            Else
                                LimpiarDetalle()
                                Me.TxtProducto.Focus()
                            End If
                        End If
                    End If

                Loop
            End If
            dr.Close()

        Else
            Mensaje("Verifique la cantidad debe ser mayor a 0 ")
            Me.TxtCantidad.Focus()

        End If
        Finally
            dr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the branch-shortage warning and leaves the trimmed, upper-cased answer in sino for the
    ''' caller to read.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        Dim frm As frmMensajeSiNo
        frm = New frmMensajeSiNo
        ' sino is cleared before the dialog so an answer from an earlier prompt is never reused.
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        frm.Label5.Text = "Existencia Disponible: " & System.Math.Round(CantStock, 2) & ""
        frm.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        ' The second figure is company stock minus branch stock, e.g. 10 - 3 shows 7, rounded to 2
        ' decimals.
        frm.Label4.Text = "Existencia Disponible en otras sucursales: " & System.Math.Round((CantStockTotal - CantStock), 2) & ""
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the total-shortage warning; the missing amount is the typed quantity minus company
    ''' stock, e.g. 12 - 10 shows 2.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        Dim valor As Decimal
        valor = Me.TxtCantidad.Text
        Dim frm As frmMensajeSiNo
        frm = New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        frm.Label5.Text = "Existencia Total Disponible: " & System.Math.Round(CantStockTotal, 2) & ""
        frm.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        frm.Label4.Text = "Cantidad que necesita adquirir: " & System.Math.Round((valor - CantStockTotal), 2) & ""
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub


    ''' <summary>
    ''' Asks whether to print and, on Yes, finds a printer and prints through Impfactura; sino is
    ''' cleared first and later passed to the report.
    ''' </summary>
    Private Sub ImprimirComprobante()

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea imprimir este Comprobante"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If porcen > 0 Then
                Call ConfirmarImpresiondescuento()
            End If
            ' The printer name is looked up only when none is cached; the last row returned for
            ' this voucher type, machine and branch wins.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TxtTipoComprobante.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        Do While dr.Read
                            nomImpresora = dr.Item("impresora")
                        Loop
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try

                Catch ex As Exception

                End Try


            End If

            ' A failed or empty lookup leaves the name blank, so the user is told instead of
            ' printing.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Call Impfactura(nomImpresora)
            End If

        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Turns the voucher-type number in the text box into its code, then loads the main and second
    ''' printer for this machine and branch; errors are swallowed and leave the earlier names.
    ''' </summary>
    Private Sub Traerimpresora()
        Dim valor As Integer

        valor = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TxtTipoComprobante.Text, EmpCodigo, True)

        Try
            dr = sentdetpc.Ultimo(valor, IpMaquina, EmpCodigo, SucCodigo)
            Try
                Do While dr.Read
                    nomImpresora = dr.Item("impresora")
                    nomImpresora2 = dr.Item("impresora2")
                Loop
            Catch ex As Exception

            Finally
                dr.Close()
            End Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Like ImprimirComprobante, but loads both printers, loads company data, and passes the
    ''' reprint flag on to Impfactura2.
    ''' </summary>
    Private Sub ImprimirComprobante2(Optional reimpresion As Boolean = False)

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea imprimir este Comprobante"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            Call Traerimpresora()

            sino = ""
            ' The discount confirmation is only offered for CON or CRE vouchers that carry a
            ' discount.
            If TxtTipoComprobante.Text.Trim = "CON" Or TxtTipoComprobante.Text.Trim = "CRE" Then

                If porcen > 0 Then
                    Call ConfirmarImpresiondescuento()
                End If
            End If
            ' Fallback lookup keyed by the voucher type's Tag, used when the number-based lookup
            ' found no main printer.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TxtTipoComprobante.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        Do While dr.Read
                            nomImpresora = dr.Item("impresora")
                            nomImpresora2 = dr.Item("impresora2")
                        Loop
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try

                Catch ex As Exception

                End Try


            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Call Traerdatosempresa()
                Call Impfactura2(nomImpresora, nomImpresora2, reimpresion)

            End If
        End If
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the invoice report from the application folder, binds its data and sends one copy to
    ''' the named printer.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String)
        Dim Resultado As String
        Dim Funcion As New Funcion.Sistema
        Dim Informe As New SentInformes.Informes

        Dim Path As String
        Dim Report As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Path = Funcion.AppPath(False)
        Try
            Dim sCarpeta As String = Path.Substring(Path.Length - 3, 3)
            ' A path ending in "bin" is cut by four characters to drop the "\bin" part, e.g.
            ' "C:\App\bin" becomes "C:\App".
            If sCarpeta = "bin" Then
                Path = Path.Substring(0, Path.Length - 4)
            End If
        Finally
        End Try

        Resultado = Path
        Report = New CrystalDecisions.CrystalReports.Engine.ReportDocument

        Try
        Report.Load(Resultado)
        ' The schema path is added to the folder path only after the report has loaded and is
        ' passed to the data builder.
        Path = Path & "\DsBalance.xsd"
        Report.SetDataSource(Informe.ImpfacturaNUEVO(Path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TxtCodventa.Text, canDecimales, TextBox22.Text, sino))

        Report.PrintOptions.PrinterName = nomImpresora
        ' One copy, not collated; start and end page 0 tell Crystal Reports to print every page.
        Report.PrintToPrinter(1, False, 0, 0)
        Finally
            ' The report is closed and disposed even when loading or printing fails; with no Catch
            ' the error still reaches the caller.
            Report.Close()
            Report.Dispose()
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Validates the discount only while the form is in save mode, files an authorization request
    ''' when it exceeds the allowed limit, and otherwise recalculates the detail lines.
    ''' </summary>
    Private Sub txtdescuento_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescuento.Validated

        If Me.CmdGrabar.Enabled = True Then
            If Me.CmdGrabar.Text = "&Grabar" Then
                If Me.TxtDescuento.Text.Length = 0 Then
                    Me.TxtDescuento.Text = 0
                End If

                ' porcen is the shared discount that both print routines test before asking to
                ' confirm a discounted print.
                porcen = Me.TxtDescuento.Text

                If Me.TxtDescuento.Text > 100.0 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    Me.TxtDescuento.Focus()
                    Exit Sub
                End If

                autorizadescu = 1

                ' For price type 1 the limit is just the machine's maximum; other types add the
                ' configured percentage, e.g. 5 + 10 gives 15, so 16 needs authorization.
                If tipoprecio = 1 Then
                    If porcen > sentautorizacion.MaximoDescuento(Me.TxtTipoComprobante.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                        ' The request is filed and the method leaves before recalculating, so the
                        ' lines keep their old discount until the limit is met.
                        Call sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, Me.TxtCondicionPago.Tag, Me.TxtCliente.Tag, UsuCodigo, Me.TxtTotalFactura.TxtMonedaBase, Me.TxtDescuento.Text, False, False, True)

                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        Me.TxtDescuento.Focus()
                        Exit Sub
                    End If
                Else
                    If porcen > (PorcientoDescuento + sentautorizacion.MaximoDescuento(Me.TxtTipoComprobante.Tag, IpMaquina, EmpCodigo, SucCodigo)) Then
                        Call sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, Me.TxtCondicionPago.Tag, Me.TxtCliente.Tag, UsuCodigo, Me.TxtTotalFactura.TxtMonedaBase, Me.TxtDescuento.Text, False, False, True)

                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        Me.TxtDescuento.Focus()
                        Exit Sub
                    End If
                End If

                If detVentas.Rows.Count > 0 Then  'Si existe productos en detalleventa, entonces se recalcula
                    Call RecalculoDescuento()
                End If
            End If
        End If

    End Sub

    Private Sub CmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBuscar.Click
        Me.BuscarXNumero()
    End Sub


    ''' <summary>
    ''' Product lookup; when a row is picked its barcode column fills the product box and its
    ''' description the label.
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", _
                                 "P.CODPRODUCTO", "P.CODIGOBARRA", "", _
                                 "", "", "", "", "", "", "", "", "", "", "", "", "")

        If MdBuscador.Campo_clave_tablas <> 0 Then
            Me.TxtProducto.Text = MdBuscador.Campo_numero_tablas
            Me.TxtProductoDescripcion.Text = MdBuscador.Campo_descripcion_tablas
        End If

    End Sub


    ''' <summary>
    ''' Sets the module-level search columns and table that BuscarCodigo reads, then keeps only the
    ''' chosen key; cancelling leaves the key at 0.
    ''' </summary>
    Sub Buscar_producto()
        Dim NombreForm As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        NombreForm.sentencia_where = "P.CODEMPRESA = "
        NombreForm.Text = "Producto"
        NombreForm.ShowDialog()
        If NombreForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim Resultado As parametros
            Resultado = NombreForm.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = Resultado.CodBuscar
        End If
        NombreForm.Dispose()
    End Sub

    ''' <summary>
    ''' Lets the user pick a sale of the current net-sale type that is not in state 5, then loads
    ''' that sale into the form.
    ''' </summary>
    Public Sub BuscarXNumero()

        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V /*, PRESUPUESTOVENTAS PRS*/  ", "(RTRIM(V.NUMVENTA) + ' - ' + CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", _
                                 "CODVENTA", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Ventas", _
                                 "V.ESTADO <> 5 AND V.tipoventaneta= " & Tipoventaneta & " /* AND V.tipoprecio = " & _
                                 tipoprecio & " and PRS.CODVENTAS = V.CODVENTA AND " & vbCrLf & _
                                 " ISNULL(PRS.CONANTICIPO, 0) = " & System.Math.Abs(Val(VentaAnticipo)) & "*/   AND V.CODEMPRESA = ", "", _
                                 "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            ' The chosen key goes into Codigos(1) and the sale-code box before VerificarDatos and
            ' the bindings load the sale, and the client balance is refreshed last.
            Codigos(1) = MdBuscador.Campo_clave_tablas
            Me.TxtCodventa.Text = MdBuscador.Campo_clave_tablas
            CargarDatos = True
            VerificarDatos()
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
            CargarDatos = True
            Call Saldocliente()
        End If


    End Sub

    ''' <summary>
    ''' Generic lookup: the caller names the table and its columns, and the chosen key is left in
    ''' MdBuscador.Campo_clave_tablas, or 0 when the dialog is cancelled.
    ''' </summary>
    Public Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim NombreForm As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"
        NombreForm.Text = nombre_tabla
        NombreForm.ShowDialog()
        If NombreForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim Resultado As parametros
            Resultado = NombreForm.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = Resultado.CodBuscar
        End If
        NombreForm.Dispose()
    End Sub
End Class
End Namespace
