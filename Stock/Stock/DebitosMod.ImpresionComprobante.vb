' Code for a debit-document form that keeps 0/1 flags in TextBox11 and TextBox13 in step with two
' radio-button pairs, checks entered quantities against branch stock, sets a discount and prints
' the document. Each radio handler writes its flag only while cmdGrabar is enabled, and each flag
' box's TextChanged handler sets the radios back, so loading a record through the text boxes also
' updates the radios. The lookups go through Buscar_Tabla_Ultimo or a BuscarCodigo dialog and read
' the chosen row from shared fields such as Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas. Printing reads the report path and format from TextBox3.Tag and the
' printer from nomImpresora.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes 1 to TextBox11 when checked and 0 when cleared, but only while cmdGrabar is enabled
    ''' and the detail grid is empty. TextBox11_TextChanged then sets the radios again to the same
    ''' values, so the two handlers settle instead of looping.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged

        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            ' Reached when saving is disabled or detail rows exist. The warning appears only in
            ' Grabar or GrabarMod. mode with at least one row, and the radio choice itself is left
            ' as clicked.
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = ("&Grabar") Or Me.cmdGrabar.Text = ("&GrabarMod.")) Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RadioButton3. Checking this one writes 0, clearing it writes 1.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged

        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = ("&Grabar") Or Me.cmdGrabar.Text = ("&GrabarMod.")) Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' While editing, checking writes 0 to TextBox13 and enables GroupBox10, and clearing writes 1
    ''' and hides Button2.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged

        If Me.cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
                Button2.Visible = False
            Else
                TextBox13.Text = 0
                GroupBox10.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking writes "1", loads the first due date and locks GroupBox10, and clearing writes "0"
    ''' and clears the payment fields. Because RadioButton1 writes the opposite value on the same
    ''' click, both handlers leave TextBox13 with one consistent value.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                TextBox4.Focus()
                CargarPrimerVencimiento()
                GroupBox10.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a value of exactly 1 selects RadioButton3. Empty text, "0" or any other number gives
    ''' Val 0 or that number, so RadioButton4 is selected.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Val skips leading spaces, so " 1" still selects RadioButton2. Anything else selects
    ''' RadioButton1.
    ''' </summary>
    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim car As Short = Asc(e.KeyChar)

        ' Enter (code 13) moves on to TxtMoneda14.
        If car = 13 Then
            TxtMoneda14.Focus()
        End If

        If car = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Loads the company's sales settings into five form fields. If several rows come back, the
    ''' last one wins. Any failure, including a null column, is swallowed and leaves the fields that
    ''' were not yet assigned at their earlier values.
    ''' </summary>
    Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)

            Try
                Do While dr.Read
                    Me.VencimientoFactura = dr.Item("VencimientoFactura")
                    Me.PorcientoDescuento = dr.Item("PorcientoDescuento")
                    Me.ControlLimite = dr.Item("ControlLimite")
                    Me.ModificaPrecio = dr.Item("ModificaPrecio")
                    Me.StockNegativo = dr.Item("StockNegativo")
                Loop
            Catch
            Finally
                ' Runs even when a column read throws, so the reader never stays open after the
                ' loop.
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus between neighbouring fields. Fecha1 and TextBox5 send
    ''' focus to the same two targets.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox45.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox45.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrow keys send focus to TextBox26.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(sender As Object, e As KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Both arrow keys send focus to NumericUpDown1.
    ''' </summary>
    Private Sub TextBox22_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs after the quantity passes validation. It checks the quantity against the stock of
    ''' product TextBox9.Tag in branch txtNumSucursal.Tag, then recomputes the discount in
    ''' TxtMoneda29. The warnings only move focus back to the product box, and the discount is still
    ''' updated.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        Dim Cantidadxsucursal As Decimal
        Dim CantidadIngresada As Decimal

        ' Empty input becomes 0 so the CDec below does not fail.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        dr = sentVentas.Producto_Sucursal(Val(Me.TextBox9.Tag), Me.txtNumSucursal.Tag)
        CantidadIngresada = CDec(TxtMoneda3.Text)

        Do While dr.Read

            Cantidadxsucursal = dr.Item("cantidad")

            ' A StockNegativo of 0 enforces stock. For example, with 5 units in the branch,
            ' entering 8 shows the shortage message, and a stock of 0 or less shows the no-stock
            ' message whatever the quantity.
            If StockNegativo = 0 Then
                If Cantidadxsucursal <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    Me.TextBox9.Focus()
                Else
                    If CDbl(TxtMoneda3.Text) > Cantidadxsucursal Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        Me.TextBox9.Focus()
                    End If
                End If
            Else
                ' When negative stock is allowed, no check is made.
                If CDbl(TxtMoneda3.Text) > Cantidadxsucursal Then
                End If
            End If
        Loop

        dr.Close()

        'Calculo de porcentaje
        Dim CantidadMinima As Decimal
        ' Quantity discount: once the entered quantity reaches the product's CANTIDAD, the
        ' discount becomes porcen plus porcencantidad. Example: porcen 5, porcencantidad 3,
        ' CANTIDAD 10, entering 12 gives 8. A CANTIDAD of 0 makes every quantity qualify. Below
        ' the threshold it is porcen.
        CantidadMinima = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
        If CantidadIngresada >= CantidadMinima Then
            Dim porcentajePorCantidad As Decimal
            porcentajePorCantidad = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)

            TxtMoneda29.Text = porcen + porcentajePorCantidad

            TxtMoneda29.TextoSQL(TxtMoneda29.Text)


        Else
            TxtMoneda29.Text = porcen
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then prints through Impfactura. If nomImpresora is empty, it takes
    ''' the printer from the last matching row of sentdetpc.Ultimo for this document type, machine,
    ''' company and branch, and lookup errors are ignored. A name already held skips the lookup.
    ''' </summary>
    Private Sub ImprimirComprobante()


        Dim f_mensaje As New frmMensaje
        f_mensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        f_mensaje.ShowDialog()
        If f_mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

            sino = ""

            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        Do While dr.Read
                            nomImpresora = dr.Item("impresora")
                        Loop
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If

            ' Still empty after the lookup means no printer is configured, so nothing is printed.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Me.Impfactura(nomImpresora)

            End If
        End If

        ' Disposed on both the Yes and the No path.
        f_mensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Resolves the application folder, loads the Crystal report nombrereport.rpt from it, runs the
    ''' ticket or continuous-A4 routine with the DsInforme.xsd path, then sends the loaded report to
    ''' the given printer.
    ''' </summary>
    Public Sub Impfactura_NUEVO(nomImpresora As String)
        Dim strArchivo, strArchivo2 As String
        Dim sentSistema As New Funcion.Sistema
        Dim sentInformes As New SentInformes.Informes
        Dim informe_reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim uac As Integer
        Dim encontro As Boolean = False

        strArchivo = sentSistema.AppPath(False)
        Try
            ' The last three characters are compared with "bin", and four are removed so the
            ' separator goes too: "C:\App\bin" becomes "C:\App". A path shorter than three
            ' characters throws, and with no Catch the exception reaches the caller.
            Dim cadena As String = strArchivo.Substring(strArchivo.Length - 3, 3)
            If cadena = "bin" Then
                strArchivo = strArchivo.Substring(0, strArchivo.Length - 4)
            End If

        Finally

        End Try


        strArchivo2 = strArchivo
        ' The report file name is added only when TextBox3.Tag is positive. Otherwise Load
        ' receives the folder path as it is.
        If Me.TextBox3.Tag > 0 Then
            strArchivo2 = strArchivo2 & "\" & nombrereport & ".rpt"
        End If

        informe_reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        informe_reporte.Load(strArchivo2)
        strArchivo &= "\DsInforme.xsd"
        Dim Moneda As String
        Moneda = Me.TextBox18.Text

        ' A TextBox3.Tag of 1 picks the continuous A4 format, and any other value prints a ticket
        ' on puertoTicket.
        If Not Me.TextBox3.Tag = 1 Then

            'Ticket
            Dim cobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
            puerto = puertoTicket

            informe.ImprimirTicket_NUEVO(strArchivo, Me.TextBox1.Text, SucCodigo, cobrador, canDecimales, EmpCodigo, vuelto, totalcobrado2, puerto, NroTimbrado, FechaValidez, "")

        Else
            Dim cobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
            puerto = puertoTicket

            'Formato A4 continuo
            informe.impFacturaNuevoFormatoContinuo_NUEVO(strArchivo, EmpCodigo, SucCodigo, Me.TextBox1.Text, canDecimales, cantidadLineas)
        End If


        informe_reporte.PrintOptions.PrinterName = nomImpresora
        ' One copy, uncollated. Start and end pages of 0 print every page.
        informe_reporte.PrintToPrinter(1, False, 0, 0)
        informe_reporte.Close()
        informe_reporte.Dispose()

    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Runs the product picker, then rebinds TextBox9.Text to the NUMCODIGO column of the lookup
    ''' for the chosen key. Clearing the old bindings first avoids a second binding on the same
    ''' property. A cancelled picker leaves the key at 0.
    ''' </summary>
    Sub buscar()

        Dim ds_cl As New DataSet

        buscar_producto()
        TextBox9.DataBindings.Clear()
        ds_cl.Dispose()
        ds_cl.Clear()

        ds_cl = Me.sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds_cl, "Table.NUMCODIGO"))

    End Sub

    ''' <summary>
    ''' Sets the shared search descriptors (key, description built from product and line, barcode,
    ''' joined tables) and resets Campo_clave_tablas to 0, so a cancelled dialog leaves 0.
    ''' </summary>
    Sub buscar_producto()
        Dim busca_datos As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        busca_datos.sentencia_where = "P.CODEMPRESA = "
        busca_datos.Text = "Producto"
        busca_datos.ShowDialog()
        If busca_datos.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim valor As parametros = busca_datos.ResultadoBusqueda
            Campo_clave_tablas = valor.CodBuscar
        End If
        busca_datos.Dispose()

    End Sub


    ''' <summary>
    ''' Opens the product search with the total stock over all branches as an extra column. When a
    ''' product is chosen, its barcode goes to TextBox9 and its description to TextBox10.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim cantidadBuscar As String
        Dim cal_iva As String

        ' Turns a comma-decimal text into dot-decimal by dropping the thousands dots: "1.234,5"
        ' becomes "1234.5".
        cantidadBuscar = Me.TxtMoneda1.Text
        cantidadBuscar = cantidadBuscar.Replace(".", "")
        cantidadBuscar = cantidadBuscar.Replace(",", ".")
        If cantidadBuscar = "0" Then
            cantidadBuscar = "1"
        End If

        If CALCIVA = 0 Then
            cal_iva = Me.TxtMoneda19.Text
        Else
            cal_iva = CDec(Me.TxtMoneda22.Text)
        End If

        cal_iva = cal_iva.Replace(".", "")
        cal_iva = cal_iva.Replace(",", ".")

        Buscar_Tabla_Ultimo("PRODUCTOS PRO",
                        "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)",
                        "MAX(PRO.CODIGOBARRA)", "Buscar Producto",
                        "PRO.CODEMPRESA = ",
                        "PRO.CODPRODUCTO", "",
                         "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad",
                        "", "",
                        "", "",
                        "", "")
        If Campo_clave_tablas <> 0 Then
            Me.TextBox9.Text = Campo_numero_tablas
            Me.TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Product search filtered by the price type in tipoprecio, showing total stock with
    ''' CANDECIMALESCANTIDAD decimals and a price column in the form currency that includes tax.
    ''' </summary>
    Private Sub BuscarProductosUltimo()
        Dim cantidadBuscar As String
        Dim cal_iva As String

        cantidadBuscar = Me.TxtMoneda1.Text
        cantidadBuscar = cantidadBuscar.Replace(".", "")
        cantidadBuscar = cantidadBuscar.Replace(",", ".")
        ' NumeroSQL turns the normalized text into an invariant-culture number, or "1" if it does
        ' not parse. A zero, also "0.00", is then replaced by 1 because this value is used as a
        ' divisor in the price column.
        cantidadBuscar = NumeroSQL(cantidadBuscar, "1")
        If Val(cantidadBuscar) = 0 Then
            cantidadBuscar = "1"
        End If

        ' CALCIVA picks the tax rate source. When it is nonzero, the TxtMoneda22 value goes
        ' through CDec and back to text in the current culture before the separators are
        ' normalized.
        If CALCIVA = 0 Then
            cal_iva = Me.TxtMoneda19.Text
        Else
            cal_iva = CDec(Me.TxtMoneda22.Text)
        End If

        cal_iva = cal_iva.Replace(".", "")
        cal_iva = cal_iva.Replace(",", ".")
        ' An unparseable rate becomes 0, so the SQL always receives a numeric literal.
        cal_iva = NumeroSQL(cal_iva, "0")

        ' The price column depends on the currency. If the product currency differs from
        ' TextBox6.Tag, the price is multiplied by the latest rate at the TextBox5 date, divided
        ' by cantidadBuscar, raised by the tax percent and rounded to canDecimales. Otherwise it
        ' is only raised by the tax. Same currency, price 100 and tax 10 give 110. Other currency,
        ' price 100, rate 7000 and quantity 1 give 770000. Quotes in the date text are doubled.
        Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC",
                        "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)",
                        "MAX(P.CODIGOBARRA)", "Buscar Productos",
                            "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =",
                            "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "Cantidad",
                            "CASE WHEN MAX(PR.CODMONEDA) <> " & Me.TextBox6.Tag & " " &
                            "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cantidadBuscar & ") + " &
                            "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cantidadBuscar & " * " & cal_iva & " /100)," & canDecimales & "),18," & canDecimales & ")) " &
                            "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & cal_iva & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Me.Label21.Text.Trim, VbStrConv.ProperCase),
                        "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            Me.TextBox9.Text = Campo_numero_tablas
            Me.TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Parses with the invariant culture, where "," is a group separator and "." the decimal point:
    ''' "1,234.5" returns "1234.5", and "abc" returns predeterminado. The result always uses "." and
    ''' never has group separators.
    ''' </summary>
    Private Function NumeroSQL(ByVal texto As String, ByVal predeterminado As String) As String
        Dim valor As Decimal
        If Decimal.TryParse(texto, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, valor) Then
            Return valor.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        Return predeterminado
    End Function

    ''' <summary>
    ''' Searches sales not in state 5. When the form Tag is 23, only sales with MODALIDADPAGO 1 are
    ''' listed.
    ''' </summary>
    Sub BuscarXNumero()


        If Me.Tag = 23 Then

            Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                 "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA",
                                 "V.NUMVENTA", "Buscar Venta",
                                 "V.ESTADO <> 5 AND  V.MODALIDADPAGO = 1 AND V.CODEMPRESA = ", "", "",
                                 "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente",
                                 "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")
        Else
            Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                 "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA",
                                 "V.NUMVENTA", "Buscar Venta",
                                 "V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "",
                                 "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente",
                                 "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")
        End If

        ' On a selection, the key goes to TextBox1. The debit bindings load first, then
        ' CargarDatos is set before saldocliente and the edit bindings run.
        If Campo_clave_tablas <> 0 Then

            Me.TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar_Debitos(Me.TextBox1.Text)
            CargarDatos = True
            saldocliente()
            AsignarDataBindsBuscar_Mod(Me.TextBox1.Text)
        End If

    End Sub

    ''' <summary>
    ''' General picker. It sets the shared search descriptors, titles the dialog with the table name
    ''' and stores the chosen key in Campo_clave_tablas, which stays 0 if the dialog is cancelled.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim busca_datos As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"

        busca_datos.Text = nombre_tabla
        busca_datos.ShowDialog()
        If busca_datos.DialogResult = Windows.Forms.DialogResult.OK Then

            Dim valor As parametros = busca_datos.ResultadoBusqueda
            Campo_clave_tablas = valor.CodBuscar

        End If
        busca_datos.Dispose()
    End Sub
End Class
End Namespace
