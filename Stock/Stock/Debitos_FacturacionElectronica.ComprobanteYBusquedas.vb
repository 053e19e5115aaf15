' Partial form logic that prepares a voucher for entry and printing. Validating the collection
' branch looks up its linked branch, numbering range, stamp data, next number and printer, and
' fills in its collector; those form-level fields are what ValidarNumComprobanteFechaRango and
' ImprimirComprobante later read, so the branch must be validated after txtTipoComprobante.Tag is
' set. Radio-button pairs and TextBox11/TextBox13 keep each other in step through their change
' handlers, and the radio side only acts while cmdGrabar is enabled. Other handlers cover
' arrow-key focus moves, stock and quantity-discount checks on the quantity field, product
' searches, and printing through Crystal Reports or Principal.informe.
Imports System.Data.SqlClient
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports FacturacionElectronica.ClassFE
Imports Funcion
Imports TxtConta.NumeroaLetra

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form


    Private Sub txtSucursalCob_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursalCob.Validated
        txtSucursalCob.Text = txtSucursalCob.Text.ToUpper
        lblSucursalCob.Text = ""
        ' Validar_Tabla returns the internal code for the typed number, and 0 when no row matches;
        ' that code is kept in Tag and used by every later lookup in this method.
        txtSucursalCob.Tag = sentFuncion.Validar_Tabla("CODSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", _
        txtSucursalCob.Text, EmpCodigo)
        If txtSucursalCob.Tag = 0 Then Mensaje("Codigo no existe...Verifique!!!") : Exit Sub
        lblSucursalCob.Text = sentFuncion.Descripcion_Tabla("DESSUCURSALCOB", "SUCURSAL_COB", _
        "NUMSUCURSALCOB", txtSucursalCob.Text, EmpCodigo)
        ' Finds the branch linked to this collection branch through SUCURSAL_COB.CODSUCURSAL and
        ' takes its NUMSUCURSAL, so txtNumSucursal_Validated below can resolve it like a typed
        ' value.
        txtNumSucursal.Text = Principal.funcion.ExecuteScalar("Select max(isnull(Rtrim(NUMSUCURSAL),'')) FROM SUCURSAL WHERE CODSUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL_COB WHERE CODSUCURSALCOB = " & txtSucursalCob.Tag & ")")

        If TextBox8.Text.Trim = "" Then
            MsgBox("La Sucursal de Rendición no tiene enlazada una Sucursal para grabar este Movimiento, puede cargarlo desde 'Archivos/Sucursal Rendicion'", MsgBoxStyle.Information)
            lblSucursalCob.Text = ""
            txtSucursalCob.Tag = 0
            txtSucursalCob.Text = ""
            Exit Sub
        End If
        ' Called directly with Nothing arguments so the linked branch goes through the same
        ' validation as manual entry; if that leaves txtNumSucursal empty, the collection branch
        ' is cleared too.
        txtNumSucursal_Validated(Nothing, Nothing)

        If txtNumSucursal.Text = "" Then
            lblSucursalCob.Text = ""
            txtSucursalCob.Tag = 0
            txtSucursalCob.Text = ""
            Exit Sub
        End If

        Dim establecimiento = sentFuncion.Descripcion_Tabla("ESTABLECIMIENTO", "SUCURSAL_COB", _
"CODSUCURSALCOB", txtSucursalCob.Tag, EmpCodigo)

        Dim punto_expedicion = sentFuncion.Descripcion_Tabla("PUNTO_EXPEDICION", "SUCURSAL_COB", _
"CODSUCURSALCOB", txtSucursalCob.Tag, EmpCodigo)


        ' The voucher number is built in parts: establishment and point codes here, then the
        ' seven-digit sequence appended below, for example "001-002" then "001-002-0000042".
        TextBox4.Text = establecimiento & "-" & punto_expedicion
        Dim tim As DataTable
        ' Range, stamp, series, validity dates, IP, branch and printer all come from the first row
        ' returned for this branch and the voucher type in txtTipoComprobante.Tag; an empty result
        ' clears the branch and sends focus back to the voucher type.
        tim = Principal.funcion.getDatosTimbrado(txtSucursalCob.Tag, txtTipoComprobante.Tag)
        If tim.Rows.Count = 0 Then
            txtSucursalCob.Text = ""
            txtSucursalCob.Tag = 0
            lblSucursalCob.Text = ""
            Mensaje("Este tipo de comprobante no tiene un rango válido para este cobrador...")
            txtTipoComprobante.Focus()
            Exit Sub
        End If
        ' DesdeRango and HastaRango are the limits ValidarNumComprobanteFechaRango checks the
        ' final number against.
        DesdeRango = tim.Rows(0)("RANGO1")
        HastaRango = tim.Rows(0)("RANGO2")

        txtTimbrado.Text = tim.Rows(0)("NROTIMBRADO")
        txtTimbrado.ReadOnly = True
        FechitaHastaValidezTimbrado = tim.Rows(0)("HASTAVALIDEZ")
        Serie = tim.Rows(0)("SERIE")
        InicioValidezTimbrado = tim.Rows(0)("InicioValidezTimbrado")
        SucursalCobIP = tim.Rows(0)("IP")
        SucursalCobSucursal = tim.Rows(0)("NUMSUCURSAL")
        CodSucursal = tim.Rows(0)("CODSUCURSAL")
        ' The next number is the stored last one plus one, padded to seven digits: if Ultimo is 41
        ' the text becomes "42" and then "0000042".
        Dim ultimoComprobante As String = tim.Rows(0)("Ultimo") + 1
        TextBox4.Text = TextBox4.Text & "-" & ultimoComprobante.PadLeft(7, "0")

        ' Stored on Principal so ImprimirComprobante can skip its own printer lookup when the
        ' stamp row already names one.
        Principal.nomImpresora = CStr(tim.Rows(0)("NOMIMPRESORA")).Trim


        ' ISNULL turns a missing collector into 0, which selects the branch that clears the
        ' collector fields.
        Dim cobrador As Integer = sentFuncion.Descripcion_Tabla("ISNULL(CODCOBRADOR,0)", "SUCURSAL_COB", "CODSUCURSALCOB", _
        txtSucursalCob.Tag, EmpCodigo)
        If cobrador <> 0 Then
            If cobrador <> 0 Then
                Dim numcob = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", _
                "CODCOBRADOR", cobrador, EmpCodigo)
                Dim descob As String
                descob = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", _
                cobrador, EmpCodigo)
                txtTipoComprobante1.Tag = cobrador
                txtTipoComprobante1.Text = numcob
                Label90.Text = descob
            Else
                txtTipoComprobante1.Tag = 0
                txtTipoComprobante1.Text = ""
                Label90.Text = ""
            End If
        Else
            txtTipoComprobante1.Tag = 0
            txtTipoComprobante1.Text = ""
            Label90.Text = ""
        End If

    End Sub
    Private Function ValidarNumComprobanteFechaRango() As Boolean
        ' Only the last seven characters are compared, so "001-002-0000042" is checked as 42; an
        ' empty number triggers TextBox4_Validated before the comparisons.
        numero = TextBox4.Text.Trim
        numero = Microsoft.VisualBasic.Right(numero, 7)
        If numero Is Nothing Then
            TextBox4_Validated(Nothing, Nothing)
        Else
            If numero.Trim = "" Then
                TextBox4_Validated(Nothing, Nothing)
            End If
        End If
        ' The string is converted to a number for the comparison: with a range of 1 to 500,
        ' "0000042" passes, while "0000600" fails the upper check and the method returns False.
        If numero < Val(DesdeRango) Then
            MsgBox("La numeración cargada es menor al especificado en el rango del comprobante, Favor verificar...", MsgBoxStyle.Critical, "Débitos")
            colocarNumventaEndurecidoSegunSucursal()
            Return False
        End If
        If numero > Val(HastaRango) Then
            MsgBox("La numeración cargada es mayor al especificado en el rango del comprobante, Favor verificar...", MsgBoxStyle.Critical, "Débitos")
            colocarNumventaEndurecidoSegunSucursal()
            Return False
        End If
        Return True
    End Function
    Private Sub txtTipoComprobante1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipoComprobante1.Validated
        ' The collector lookup only runs while cmdGrabar is enabled, so browsing a saved record
        ' does not rewrite these fields.
        If Me.cmdGrabar.Enabled = True Then
            txtTipoComprobante1.Text = txtTipoComprobante1.Text.ToUpper
            Label90.Text = ""
            txtTipoComprobante1.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", txtTipoComprobante1.Text, EmpCodigo)
            ' A Tag of 0 means no collector has that number, and Label90 stays blank.
            If txtTipoComprobante1.Tag = 0 Then
            Else
                Label90.Text = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", txtTipoComprobante1.Text, EmpCodigo)
            End If
        End If
    End Sub
    Sub colocarNumventaEndurecidoSegunSucursal()
    End Sub
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter (13) moves focus to the save button; a null character is swallowed.
        If keyAscii = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_TextChanged(sender As Object, e As EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
        Else
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' The choice can only change while the form is editable and the detail grid is empty; once
        ' detVentas has rows, a message is shown in Grabar modes and TextBox11 keeps its value.
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                ' TextBox11 holds "1" when RadioButton3 is checked and "0" otherwise;
                ' RadioButton4_CheckedChanged writes the opposite pair, so both handlers agree.
                TextBox11.Text = "0"
            Else
                TextBox11.Text = "1"
            End If
        Else
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = "1"
            Else
                TextBox11.Text = "0"
            End If
        Else
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                ' TextBox13 is "0" when RadioButton1 is checked and "1" when RadioButton2 is;
                ' RadioButton1 also shows Button2 and enables GroupBox10.
                TextBox13.Text = "1"
                Me.Button2.Visible = False
            Else
                TextBox13.Text = "0"
                Me.Button2.Visible = True
                GroupBox10.Enabled = True
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                ' Leaving RadioButton2 clears the payment-form data through LimpiaFormaPago.
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                TextBox4.Focus()
                ' Selecting RadioButton2 loads the first due date and locks GroupBox10 until the
                ' other option is chosen again.
                CargarPrimerVencimiento()
                GroupBox10.Enabled = False
            End If
        End If
    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged
        ' Setting the text (for example when a record is loaded) checks the matching radio button;
        ' because CheckedChanged fires only on an actual change, the two handlers stop after one
        ' round.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' Same mirroring as TextBox11: a value of 1 selects RadioButton2 and anything else,
        ' including empty text, selects RadioButton1.
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter inside GroupBox7 jumps to TxtMoneda14.
        If keyAscii = 13 Then
            TxtMoneda14.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Public Sub CargarVentasConfig()
        Try
            ' Loads the sales settings for EmpCodigo into form-level fields; if several rows come
            ' back, the last one read wins.
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")

                End While
            Catch
            Finally
                ' An error from BuscarConfiguracion itself is caught by the outer Try, leaving
                ' every setting unchanged.
                dr.Close()
            End Try
        Catch
        End Try
    End Sub


    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        ' Up and Down arrows move focus between neighbouring fields; the KeyDown handlers below
        ' follow the same pattern.
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                txtTimbrado.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtTimbrado.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        ' Empty quantity becomes 0 so the numeric comparisons below do not fail.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        ' Reads the stock of the product in TextBox9.Tag at the branch in txtNumSucursal.Tag.
        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)
        Dim total, cantidadPedida As Decimal
        total = TxtMoneda3.Text
        While dr.Read
            cantidadPedida = dr("cantidad")
            ' When StockNegativo is 0 the entry is only warned about and focus goes back to the
            ' product, for example stock 5 with quantity 8; the value itself is not rejected.
            If StockNegativo = 0 Then
                If cantidadPedida <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > cantidadPedida Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else
                If TxtMoneda3.Text > cantidadPedida Then
                End If
            End If
        End While
        dr.Close()

        Dim traecantidad, cantmenor As Decimal
        ' CANTIDAD on the product is the threshold for the extra percentage.
        traecantidad = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        ' When the quantity reaches the threshold, the product's porcencantidad is added to
        ' porcen: with porcen 5, porcencantidad 3 and threshold 10, quantity 12 gives 8, and
        ' quantity 4 gives 5.
        If total >= traecantidad Then
            Dim porcencantidad As Decimal
            porcencantidad = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            cantmenor = porcen + porcencantidad
            TxtMoneda29.Text = cantmenor
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Else
            TxtMoneda29.Text = porcen
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If
    End Sub

    Private Sub ImprimirComprobante()

        Dim ms As New frmMensaje
        ms.lblMensaje.Text = "Desea imprimir este Comprobante"
        ' The print runs only if the user answers Yes in frmMensaje.
        ms.ShowDialog()
        If ms.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If Principal.nomImpresora = "" Then
                Try
                    ' If no printer came from the stamp data, the printer is looked up by voucher
                    ' type, machine IP, company and branch; the last row read wins and errors
                    ' leave the name empty.
                    dr = sentdetpc.Ultimo(txtTipoComprobante.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            ' An empty name after both lookups means nothing is printed and only a message is
            ' shown.
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(Principal.nomImpresora)
            End If
        End If
        ' The dialog is disposed whatever the answer was.
        ms.Dispose()
    End Sub
    Public Sub Impfactura_NUEVO(ByVal nomImpresora As String)
        Dim rutaCarpeta, appPath, nomReport, RepS, titulo1, titulo2, direccion, telefono, movil, santiXporc, ftp As String
        Dim rutaInformes As String
        Dim s As New Funcion.Sistema
        Dim X As New SentInformes.Informes
        Dim EncabezadoEmpresa, NombreEmpresa, DireccionEmpresa, telEmpresa As String
        Dim descripcion, ubicacion As String
        Dim nombreConParentesis As Boolean = False
        Dim nombreCliente, Vendedor As String
        ' The application folder is taken without the trailing "bin", so a path ending in "\bin"
        ' loses those four characters and the report and schema files are looked up one level up.
        rutaCarpeta = s.AppPath(False)

        Try
            Dim valorCadena As String
            valorCadena = rutaCarpeta.Substring(rutaCarpeta.Length - 3, 3)
            If valorCadena = "bin" Then
                rutaCarpeta = rutaCarpeta.Substring(0, rutaCarpeta.Length - 4)
            End If
        Finally

        End Try
        appPath = rutaCarpeta
        If txtTipoComprobante.Tag > 0 Then
            ' The report file name comes from nombrereport and is only appended when a voucher
            ' type has been chosen.
            appPath = appPath & "\" & nombrereport & ".rpt"
        End If

        Dim oRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        oRpt.Load(appPath)


        ' From here rutaCarpeta is the DsInforme.xsd schema path passed to the Principal.informe
        ' routines.
        rutaCarpeta = rutaCarpeta & "\DsInforme.xsd"

        telefono = TextBox18.Text

        ' Any voucher type other than 1 goes to the ticket routine with change, amount collected,
        ' port, stamp number and validity; type 1 uses the continuous-form invoice with a line
        ' count.
        If txtTipoComprobante.Tag <> 1 Then


            ' The collector name is resolved from NumCobrador and passed to the ticket routine.
            Dim cobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)

            puerto = Principal.puertoTicket
            Principal.informe.ImprimirTicket_NUEVO(rutaCarpeta, TextBox1.Text, Principal.SucCodigo, cobrador, canDecimales, Principal.EmpCodigo, vuelto, totalcobrado2, puerto, NroTimbrado, FechaValidez, "")

        Else
            Dim cobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
            puerto = Principal.puertoTicket
            Principal.informe.impFacturaNuevoFormatoContinuo_NUEVO(rutaCarpeta, Principal.EmpCodigo, Principal.SucCodigo, TextBox1.Text, canDecimales, cantidadLineas)

        End If

        ' After the informe routine, the loaded report is printed once on the given printer and
        ' then closed and disposed.
        oRpt.PrintOptions.PrinterName = nomImpresora
        oRpt.PrintToPrinter(1, False, 0, 0)
        oRpt.Close()
        oRpt.Dispose()


    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    Sub buscar()
        Dim ds As New DataSet
        ' The search dialog leaves the chosen product code in MdBuscador.Campo_clave_tablas, or 0
        ' if cancelled.
        buscar_producto()
        ' Existing bindings are removed first, because WinForms rejects a second binding on the
        ' same Text property.
        TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add("Text", ds, "Table.NUMCODIGO")
    End Sub
    Sub buscar_producto()
        Dim bus As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion()
        ' Reset to 0 first, so a cancelled search leaves no code from an earlier search.
        MdBuscador.Campo_clave_tablas = 0
        ' The column, description expression, table join and where prefix are assigned before
        ' ShowDialog, for the BuscarCodigo dialog to use.
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        bus.sentencia_where = "P.CODEMPRESA = "
        bus.Text = "Producto"
        bus.ShowDialog()
        If bus.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim frmR As parametros
            frmR = bus.ResultadoBusqueda
            ' Only an OK result stores the selected code.
            MdBuscador.Campo_clave_tablas = frmR.CodBuscar
        End If

        bus.Dispose()
    End Sub
    Private Sub BuscarProductos()
        Dim PrecVent As String
        PrecVent = TxtMoneda1.Text
        PrecVent = PrecVent.Replace(".", "")
        PrecVent = PrecVent.Replace(",", ".")
        If PrecVent = "0" Then
            PrecVent = "1"
        End If
        Dim PrecVent2 As String
        If CALCIVA = 0 Then
            PrecVent2 = TxtMoneda19.Text
        Else
            PrecVent2 = CDec(TxtMoneda22.Text)
        End If
        PrecVent2 = PrecVent2.Replace(".", "")
        PrecVent2 = PrecVent2.Replace(",", ".")
        ' The extra column shows each product's total stock, summing CANTIDAD over all of its
        ' PRODUCTOSUCURSAL rows and showing 0 when there are none.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")
        ' A non-zero key means a product was picked; its number and description go into TextBox9
        ' and TextBox10.
        If MdBuscador.Campo_clave_tablas <> 0 Then TextBox9.Text = MdBuscador.Campo_numero_tablas : TextBox10.Text = MdBuscador.Campo_descripcion_tablas
    End Sub
End Class
End Namespace
