' Handles pricing and support work for the sales-entry form's detail lines. It recomputes net
' prices across detVentas, resolves a price list or a percent markup for the line being entered,
' and asks yes/no questions through modal dialogs that leave the typed answer in the shared sino
' field. Lookups for routes, price lists, the chosen client's earlier sales and quotes write the
' picked key into control Tags or into codventaBase. CargarDetallebase and CargarDetallebasePRE
' rebuild the detail grid by copying each stored line into the entry controls and calling
' MakeDataSet before clearing them, so those controls also serve as a staging area. The two print
' buttons refuse to run until TextBox1 holds a saved voucher code.
Imports MetroFramework
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites precioventaneto on every detVentas row in three steps, rounding each to
    ''' canDecimales. First it takes porcen percent off precioventabruto, then it strips VAT when
    ''' the row has VAT and TextBox11 is 1, then it takes the TxtMoneda27 commission percent off
    ''' what remains. With two decimals: gross 1000 at porcen 10 gives 900; poriva 10 gives 900 /
    ''' 1.1 = 818.18; a 5 percent commission of 40.91 leaves 777.27. Nothing happens when the table
    ''' is empty.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        ' Read once before the loop so every row gets the same commission; VB's implicit
        ' conversion throws if the text is not numeric.
        porcenComision = TxtMoneda27.Text
        Dim i As Integer
        Dim codprod As Long
        Dim cant As Decimal
        Dim precioBruto As Decimal
        Dim descuentoLinea As Decimal
        Dim precioNeto As Decimal
        Dim porcentLinea As Decimal
        Dim codEstado As Long
        If detVentas.Rows.Count > 0 Then
            Dim iva As Decimal
            Dim acumtotal As Boolean = True
            For i = 0 To detVentas.Rows.Count - 1
                codprod = detVentas.Rows(i)("codproducto")
                codEstado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codprod, EmpCodigo)
                cant = detVentas.Rows(i)("cantidad")
                precioBruto = detVentas.Rows(i)("precioventabruto")
                descuentoLinea = (precioBruto * porcen) / 100
                descuentoLinea = Math.Round(descuentoLinea, canDecimales)
                detVentas.Rows(i)("precioventaneto") = detVentas.Rows(i)("precioventabruto") - descuentoLinea
                ' Reloaded here so that, when the VAT branch is skipped, the commission below is
                ' taken from the discounted gross price.
                precioNeto = detVentas.Rows(i)("precioventaneto")
                If detVentas.Rows(i)("iva") > 0 Then
                    If TextBox11.Text = 1 Then
                        precioNeto = detVentas.Rows(i)("precioventaneto")
                        iva = detVentas.Rows(i)("poriva")
                        ' Dividing by (100 + iva) / 100 removes VAT already included in the price,
                        ' the reverse of the markup TextBox21_Validated adds under the same
                        ' TextBox11 flag.
                        precioNeto = precioNeto / ((100 + iva) / 100)
                        precioNeto = Math.Round(precioNeto, canDecimales)
                        detVentas.Rows(i)("precioventaneto") = precioNeto
                    End If
                End If
                descuentoLinea = ((precioNeto) * porcenComision) / 100
                ' Math.Round on Decimal rounds midpoints to the even digit, so 0.125 becomes 0.12
                ' at two decimals.
                descuentoLinea = Math.Round(descuentoLinea, canDecimales)
                precioNeto = precioNeto - (descuentoLinea)

                detVentas.Rows(i)("precioventaneto") = precioNeto
            Next
        End If
    End Sub

    ''' <summary>
    ''' Repaints the form and stores the names of the TopLeftColor and BottomRightColor colors in
    ''' Color1 and Color2; for a color with no known name, Color.Name gives its hexadecimal ARGB
    ''' text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Shows frmMensajeImprimeDesc modally and leaves the trimmed, upper-cased text of its
    ''' TextBox19 in sino for the caller to test; the answer is read before Dispose because the
    ''' dialog is released here.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim frmImp As New frmMensajeImprimeDesc
        sino = ""
        frmImp.TextBox19.Focus()
        frmImp.ShowDialog()
        sino = frmImp.TextBox19.Text.Trim.ToUpper
        frmImp.Dispose()
    End Sub

    ''' <summary>
    ''' Uses the same prompt pattern with frmMensajeSiNo, worded as a low-stock warning that asks
    ''' whether to invoice anyway; callers read sino afterwards.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim frmImp As New frmMensajeSiNo
        sino = ""
        frmImp.TextBox19.Focus()
        frmImp.Text = "ADVERTENCIA "
        frmImp.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        frmImp.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        frmImp.ShowDialog()
        sino = frmImp.TextBox19.Text.Trim.ToUpper
        frmImp.Dispose()
    End Sub

    ''' <summary>
    ''' Uses the same prompt pattern for a product already on the sale, asking whether to add bonus
    ''' products; the dark orange TopLeftColor sets it apart from the stock warning.
    ''' </summary>
    Private Sub bonificacion()
        Dim frmImp As New frmMensajeSiNo
        frmImp.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frmImp.TextBox19.Focus()
        frmImp.Text = "ADVERTENCIA "
        frmImp.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        frmImp.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        frmImp.ShowDialog()
        sino = frmImp.TextBox19.Text.Trim.ToUpper
        frmImp.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox7. An asterisk opens the route lookup instead of being typed, and a
    ''' picked route puts its code in Tag, its number in Text and its description in Label36. When
    ''' the lookup returns key 0, the previous values stay.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Runs after a price-list name is accepted. It resolves the name to CODLISTA in Tag and, only
    ''' when that differs from listaprecio, re-suggests the price for that list of the product whose
    ''' barcode is in TextBox9.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "DESLISTA", TextBox21.Text, EmpCodigo)
        If TextBox21.Tag <> listaprecio Then
            Dim listaventapre As Long = TextBox21.Tag
            Dim codprod As Long
            codprod = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            SugerirPrecio(codprod, listaventapre)
            codmoneda = TextBox6.Tag
            CotizacionMonedaProducto()
            ' With TextBox11 at 1 the shown price includes VAT: precioventalista plus the rate
            ' from TxtMoneda19, or from TxtMoneda22 when CALCIVA is not 0. For example, 1000 at 10
            ' percent shows 1100 in TxtMoneda4.
            If TextBox11.Text = 1 Then
                Dim precio As Decimal
                Dim Ivaprecio As Decimal
                Dim porIva As Decimal
                Ivaprecio = precioventalista
                If CALCIVA = 0 Then
                    porIva = TxtMoneda19.Text
                Else
                    porIva = TxtMoneda22.Text
                End If
                precio = Ivaprecio + ((Ivaprecio * porIva) / 100)
                precio = Math.Round(precio, canDecimales)
                TxtMoneda4.TextoSQL(precio)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda3. An asterisk opens the price-list lookup: key 0 clears the box,
    ''' otherwise Tag gets the code and Text its DESLISTA description, which TextBox21_Validated
    ''' resolves back to the code.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Campo As Object
        Dim ava As Long
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 42 Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Blank becomes 0. Val reads only the leading number, so text like 12abc is checked as 12. An
    ''' out-of-range discount only warns and refocuses; the value is not applied here.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated

        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If

        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If

    End Sub

    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Up goes to the barcode box TextBox9, Down to the price TxtMoneda4 and Left to the quantity
    ''' TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()

            Case System.Windows.Forms.Keys.Down
                TxtMoneda4.Focus()

            Case System.Windows.Forms.Keys.Left
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' The permission is checked on every keystroke. A result of 0 locks the percent, discount,
        ' price and TxtMoneda6 boxes, and nothing here unlocks them again.
        ModuloCodigo = "HABILITAR MODIFICAR PRECIO"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            TxtMoneda30.ReadOnly = True
            TxtMoneda29.ReadOnly = True
            TxtMoneda4.ReadOnly = True
            TxtMoneda6.ReadOnly = True

        End If


        Dim Campo As Object
        ' Only digits, slash, backspace, Enter and asterisk pass. Every other key, including a
        ' decimal point or comma, is dropped by zeroing KeyAscii and marking the key handled.
        Campo = "0123456789/" + Chr(8) + Chr(13) + "*"
        If InStr(Campo, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()

            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' BuscarVenta splices TextBox2.Tag into its join, so a client must be chosen first.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox2.Text.Length = 0 Then
            MsgBox("Para buscar otras ventas debe indicar el cliente!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        BuscarVenta()
    End Sub
    Public Sub BuscarVenta()

        ' The lookup lists only sales of the client in TextBox2.Tag. It shows the date as
        ' dd/mm/yyyy through CONVERT style 103 and adds voucher type, client surname, RUC and
        ' seller columns.
        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE and v.codcliente =  " & TextBox2.Tag & " INNER JOIN VENDEDOR VEN ON V.CODVENDEDOR = VEN.CODVENDEDOR ",
                            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                            "V.CODVENTA",
                            "V.NUMVENTA",
                            "Buscar Venta",
                            "V.CODEMPRESA = ",
                            "",
                            "",
                            "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(VEN.DESVENDEDOR,'')", "Vendedor")
        ' Key 0 means nothing was picked; otherwise the picked CODVENTA becomes codventaBase and
        ' that sale's lines are reloaded into the grid.
        If Campo_clave_tablas = 0 Then
            Exit Sub
        Else
            codventaBase = Campo_clave_tablas
            CargarDetallebase()
        End If
    End Sub
    ''' <summary>
    ''' Sets the shared search fields before showing BuscarCodigo: the key, a description made of
    ''' the number plus CONTADO or CREDITO for MODALIDADPAGO 0 or 1, and the date as dd/mm/yyyy.
    ''' Rows with ESTADO 5 are excluded. On OK the chosen code goes to TextBox1, then
    ''' AsignarDataBindsBuscar and CargarDetallePRE run with CargarDatos set. The dialog is disposed
    ''' either way.
    ''' </summary>
    Public Sub BuscarPresupuestoXNumero()
        Dim buscar As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "CODPRESUPUESTO"
        DescripcionBus = "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)"
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)"
        NombretablaBus = "PRESUPUESTOVENTAS"
        buscar.sentencia_where = "ESTADO <>  5 AND CODEMPRESA = "
        buscar.Text = "Pedido"
        buscar.ordenCodigo.Text = "Fecha"
        buscar.ShowDialog()
        Dim result As DialogResult
        result = buscar.DialogResult
        If result = DialogResult.OK Then
            Dim res As parametros
            res = CType(buscar.ResultadoBusqueda, parametros)
            TextBox1.Text = res.CodBuscar
            AsignarDataBindsBuscar(res.CodBuscar)
            CargarDatos = True
            CargarDetallePRE()
        End If
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds detVentas from the stored lines of sale codventaBase. Each reader row is written
    ''' into the entry controls, currency decimals and rate are refreshed, MakeDataSet runs, and the
    ''' controls are cleared for the next row.
    ''' </summary>
    Public Sub CargarDetallebase()
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(codventaBase)
        MakeTable()
        Dim canVenta As Decimal
        Dim canPreVentaBruta As Decimal
        Try
            Do While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                canVenta = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                canPreVentaBruta = TxtMoneda4.Text
                ' Lines with VAT put their amount in TxtMoneda6 and zero TxtMoneda5; lines without
                ' VAT do the reverse, so exactly one of the two holds the amount.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(dr("IMPORTELINEA"))
                Else
                    TxtMoneda5.TextoSQL(dr("IMPORTELINEA"))
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The stored discount is copied into both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                ' Passes TxtMoneda23's own text back through TextoSQL, so it keeps its current
                ' value for every loaded line.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr("PORCENPRECIO"))

                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            Loop
        Finally
            ' Runs even if reading fails, so the reader is closed and the grid is styled. A reader
            ' error still propagates because the outer Try has no Catch, while binding errors are
            ' only shown in a message box.
            dr.Close()
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    ' Selects column 0 of the last loaded line. With no lines, the styles and data
                    ' source are cleared instead so the grid shows nothing.
                    Dim position As Integer = detVentas.Rows.Count - 1
                    Dim CurrentCell As New DataGridCell(position, 0)
                    dgDetalle.CurrentCell = CurrentCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same reload as CargarDetallebase, step for step, from the same codventaBase
    ''' through sentVentas.drDetalle.
    ''' </summary>
    Public Sub CargarDetallebasePRE()
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(codventaBase)
        MakeTable()
        Dim canVenta As Decimal
        Dim canPreVentaBruta As Decimal
        Try
            Do While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                canVenta = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                canPreVentaBruta = TxtMoneda4.Text
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(dr("IMPORTELINEA"))
                Else
                    TxtMoneda5.TextoSQL(dr("IMPORTELINEA"))
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr("PORCENPRECIO"))

                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            Loop
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim position As Integer = detVentas.Rows.Count - 1
                    Dim CurrentCell As New DataGridCell(position, 0)
                    dgDetalle.CurrentCell = CurrentCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' precioSinPorcen keeps the base price before the TxtMoneda30 percent, and precioConPorcen
    ''' keeps the last marked-up result written to TxtMoneda4. Both start at 0 and carry over
    ''' between lines entered on this form.
    ''' </summary>
    Private precioSinPorcen As Decimal
    Private precioConPorcen As Decimal

    ''' <summary>
    ''' Adds TxtMoneda30 percent to the price in TxtMoneda4 before any percent was applied here.
    ''' Validating again does not compound: 200 at 15% gives 230 each time. Values outside 0 to
    ''' 100 keep focus and leave the price unchanged.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated
        If TxtMoneda30.Text = "" Then
            TxtMoneda30.Text = 0
        End If
        If Val(TxtMoneda30.Text) > 100 Or Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un porcentaje correcto (0 al 100)")
            TxtMoneda30.Focus()
        Else
            precio = TxtMoneda4.Text
            ' A price in TxtMoneda4 that differs from the last result is taken as a new base, so
            ' typing 300 and validating at 10 percent gives 330. A typed price that happens to
            ' equal the last result is treated as already marked up.
            If precio <> precioConPorcen Then precioSinPorcen = precio
            precio = precioSinPorcen
            porcenPrecio = TxtMoneda30.Text
            precio = precio + ((precio * porcenPrecio) / 100)
            precio = Math.Round(precio, canDecimales)
            precioConPorcen = precio
            TxtMoneda4.Text = precio
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        End If
    End Sub

    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case System.Windows.Forms.Keys.Down
                ' Down leads from the percent box to the discount box, which in turn leads down to
                ' the price.
                TxtMoneda29.Focus()

            Case System.Windows.Forms.Keys.Left
                TxtMoneda3.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TextBox1 holds the saved voucher's code, so nothing prints before saving. nomImpresora and
    ''' nombrereport are set before ImprimirComprobante runs.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        nomImpresora = ""
        nombrereport = "impFacturaNuevoFormato"
        ImprimirComprobante()

    End Sub

    ''' <summary>
    ''' The same saved-voucher check applies before printing the draft.
    ''' </summary>
    Private Sub cmdImpBorrador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        imprimirBorrador()

    End Sub

    ''' <summary>
    ''' Prints one uncollated copy of infFacturaBorrador.rpt, all pages (0 and 0 as start and end),
    ''' to the printer named in nomImpresora as it currently stands. The report data is what
    ''' impFacturaNuevoFormato builds for the code in TextBox1.
    ''' </summary>
    Private Sub imprimirBorrador()
        Dim strapppath, strreportpath As String
        Dim objrep As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim sistema As New Funcion.Sistema
        Dim informe As New SentInformes.Informes
        strapppath = sistema.AppPath(False)
        Try
            ' When the application path ends in bin, the last four characters (the separator plus
            ' bin) are cut, so the report and DsBalance.xsd are read from the parent folder.
            Dim direct As String = strapppath.Substring(strapppath.Length - 3, 3)
            If direct = "bin" Then
                strapppath = strapppath.Substring(0, strapppath.Length - 4)
            End If
        Finally
        End Try
        strreportpath = strapppath
        strreportpath += "\infFacturaBorrador.rpt"
        objrep = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        objrep.Load(strreportpath)
        ' strapppath now points at the schema file passed to impFacturaNuevoFormato; strreportpath
        ' was copied from it before this change.
        strapppath += "\DsBalance.xsd"
        objrep.SetDataSource(informe.impFacturaNuevoFormato(strapppath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion,
                                                    TextBox1.Text, canDecimales))
        objrep.PrintOptions.PrinterName = nomImpresora
        objrep.PrintToPrinter(1, False, 0, 0)
        ' Close and Dispose release the report engine's resources after the single print.
        objrep.Close()
        objrep.Dispose()
    End Sub

End Class
End Namespace
