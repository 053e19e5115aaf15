' Handles the data-entry side of a sales quote form: it validates the salesperson code, moves
' focus with Enter and arrow keys, keeps radio-button pairs in step with the flag boxes TextBox11
' and TextBox13, and checks stock when the quantity field is left. Lookups share one pattern:
' Campo_clave_tablas is reset to 0, a search dialog or Buscar_Tabla_Ultimo fills it, and the
' caller acts only when it is nonzero. CargarPresupuestoConfig fills StockNegativo and the other
' settings that the quantity check reads. The shared fields sino and implx carry dialog answers
' back to their callers. Option Compare Text makes caption tests such as "&Grabar" and answer
' tests such as "SI" ignore case.
Option Compare Text

Imports System.Drawing.Printing
Imports System.Security.Permissions
Imports System.Drawing.Drawing2D
Imports System.Globalization

Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs only while saving is possible and the save button shows one of the two save captions,
    ''' so browsing a loaded quote never re-validates the salesperson.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                ' The code is uppercased before the dependent-table validation against VENDEDOR,
                ' and whatever that call returns is shown through Mensaje.
                Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
                Dim estadoVendedor As Integer = 0
                ' TextBox7.Tag is read after the validation call, and ISNULL makes a salesperson
                ' with no status count as 0, which this check treats as active.
                estadoVendedor = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)

                ' Status 1 blocks the quote: the warning appears both in the status message and in
                ' a modal box, and then Nuevo() runs.
                If estadoVendedor = 1 Then
                    Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    Nuevo()
                Else

                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter (13) jumps to the save button, and a NUL key character is swallowed.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the amount box for txtFocus, and a NUL character is swallowed.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            txtFocus.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move between TextBox7 and TextBox9, around this amount box.
    ''' </summary>
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox11 may change only while saving is enabled and the detail grid is empty. Once lines
    ''' exist, the message below is shown, but only in a save mode.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        ' Trace when RadioButton3 is checked: TextBox11 becomes "1", and its TextChanged sets
        ' RadioButton4 to False. RadioButton4's handler then writes "1" again, the text does not
        ' change, no TextChanged fires, and the loop stops.
        If cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = True Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirror of RadioButton3: while the detail grid is empty, a checked RadioButton4 writes 0 to
    ''' TextBox11 and an unchecked one writes 1.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then

            If RadioButton4.Checked = True Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' RadioButton1 and RadioButton2 drive TextBox13 (checked RadioButton1 gives 0, checked
    ''' RadioButton2 gives 1). Unlike the other pair, there is no check for detail rows, so this can
    ''' change after lines are loaded.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If

        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Val turns empty or non-numeric text into 0, so any value other than 1 selects RadioButton4.
    ''' Loaded data and the radio handlers both pass through here.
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
    ''' Same rule for TextBox13: only 1 selects RadioButton2, and anything else selects
    ''' RadioButton1.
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
    ''' Loads the company's sales settings into form fields. If several rows come back, the last one
    ''' wins. With no rows, or on any error (errors are swallowed), the previous values stay.
    ''' </summary>
    Public Sub CargarPresupuestoConfig()
        Try
            dr = sentPresupuestoVenta.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                End While

            Catch
            Finally
                ' The inner Finally closes the shared reader even when reading a column fails.
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between TxtMoneda4 and TxtMoneda6.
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
    ''' Up and Down arrows move between TextBox4 and TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed quantity against stock when the field is left. StockNegativo = 0 forbids
    ''' selling beyond branch stock. Otherwise the user is asked to confirm, and the answer arrives
    ''' through sino.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim cantidad As Decimal
        Dim ValorUnitario As Decimal
        Dim existenciaTotal As Decimal
        ' An empty box is turned into 0 so the numeric comparisons below have a value.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        ' Reads branch stock for the product in TextBox9.Tag at SucCodigo, and the product's total
        ' across the company. Both are needed for the partial-stock case.
        dr = sentPresupuestoVenta.Producto_Sucursal(Val(TextBox9.Tag), SucCodigo)
        ValorUnitario = TxtMoneda3.Text
        existenciaTotal = SentVentas.ExistenciaTotalProducto(TextBox9.Tag, EmpCodigo)
        While dr.Read
            cantidad = dr.Item("cantidad")
            ' In strict mode there is one message for no branch stock and another for too little,
            ' and both send focus back to the product field.
            If StockNegativo = 0 Then
                If cantidad <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > cantidad Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else
                ' Example with 3 units in the branch and 10 in total: a quantity of 12 takes this
                ' confirmation only, because 12 > 10 fails the second test. A quantity of 5 skips
                ' this and reaches the partial confirmation.
                If TxtMoneda3.Text > existenciaTotal Then
                    confirmarVentaMercaderiaSinStock2(existenciaTotal)
                    ' An empty sino (no answer recorded) counts as acceptance. The stock view
                    ' opens only for a real product (Tag > 0) with EstadoDetalle = 0.
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    End If
                End If

                If TxtMoneda3.Text > cantidad And TxtMoneda3.Text <= existenciaTotal Then
                    confirmarVentaMercaderiaSinStockParcial(cantidad, existenciaTotal)
                    ' In the partial case, any answer other than SI or empty clears the detail
                    ' entry and returns to the product field.
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    Else
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If
        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' Asks whether to print. On yes, sino and implx are cleared first so earlier answers do not
    ''' leak into this print, and a discount confirmation is added only when porcen &gt; 0.
    ''' </summary>
    Private Sub ImprimirPresupuesto()
        Dim CUENTA2 As New frmMensaje
        CUENTA2.lblMensaje.Text = "Desea imprimir este Presupuesto ??"
        CUENTA2.ShowDialog()
        If CUENTA2.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            implx = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            ' Printer names are fetched only when nomImpresora is empty. After a successful read
            ' they are reused by later prints in the same session.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                            nomImpresora2 = dr.Item("impresora2")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If

            ' If no printer name is found even after the lookup, printing is refused with a
            ' message. The dialog is disposed on every path.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPresupuesto(nomImpresora, nomImpresora2)
            End If
        End If
        CUENTA2.Dispose()
    End Sub
    ''' <summary>
    ''' Asks for the letterhead format. The Yes button is captioned "Sin Membrete" and sets implx to
    ''' "SI". Any other close, including No, sets "NO".
    ''' </summary>
    Private Sub impresionlx()
        Dim CUENTA2 As New frmMensaje
        CUENTA2.lblMensaje.Text = "Desea imprimir este Presupuesto en formato"
        CUENTA2.cmdSi.Text = "Sin Membrete"
        CUENTA2.cmdNo.Text = "Con Membrete"
        CUENTA2.ShowDialog()
        implx = ""
        CUENTA2.lblMensaje.Focus()
        CUENTA2.ActiveControl = CUENTA2.lblMensaje
        CUENTA2.lblMensaje.Select()
        If CUENTA2.DialogResult = Windows.Forms.DialogResult.Yes Then
            implx = "SI"
        Else
            implx = "NO"
        End If
        CUENTA2.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarPresupuestoXNumero()
    End Sub
    ''' <summary>
    ''' Opens the product picker, then rebinds TextBox9.Text to the NUMCODIGO column of the dataset
    ''' loaded for the chosen key.
    ''' </summary>
    Public Sub buscar()
        Dim ds As New DataSet
        buscar_producto()
        ' Existing bindings are cleared first, because WinForms raises an error when a second
        ' binding targets the same Text property.
        TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Builds a product search whose price column includes the markup from TxtMoneda19, or
    ''' TxtMoneda22 when CALCIVA is nonzero, and fills TextBox9/TextBox10 from the pick.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim cant As String
        Dim dato1 As String
        cant = TxtMoneda1.Text
        ' Converts comma-decimal text to invariant form: "1.234,5" becomes "1234,5", then
        ' "1234.5". A value of 0 or unparsable text becomes 1, because this number is a divisor in
        ' the SQL.
        cant = cant.Replace(".", "")
        cant = cant.Replace(",", ".")
        If cant = "0" Then
            cant = "1"
        End If
        Dim valorCant As Decimal
        If Not Decimal.TryParse(cant, NumberStyles.Number, CultureInfo.InvariantCulture, valorCant) OrElse valorCant = 0 Then
            valorCant = 1
        End If
        cant = valorCant.ToString(CultureInfo.InvariantCulture)

        If CALCIVA = 0 Then
            dato1 = TxtMoneda19.Text
        Else
            dato1 = TxtMoneda22.Text
        End If

        dato1 = dato1.Replace(".", "")
        dato1 = dato1.Replace(",", ".")
        Dim valorDato1 As Decimal
        ' Unparsable markup falls back to 0, so the price column then shows the plain price.
        If Not Decimal.TryParse(dato1, NumberStyles.Number, CultureInfo.InvariantCulture, valorDato1) Then
            valorDato1 = 0
        End If
        dato1 = valorDato1.ToString(CultureInfo.InvariantCulture)

        ' Single quotes are doubled because the date is embedded in a SQL string literal.
        Dim fechaTexto As String = TextBox5.Text.Trim.Replace("'", "''")

        ' Prices whose currency differs from TextBox6.Tag are multiplied by the exchange rate for
        ' that date, divided by cant, and then raised by dato1 percent. For example, price 100,
        ' rate 2, cant 4 and markup 10 give 50 + 5 = 55. Same-currency prices skip the rate and
        ' division, so 100 with 10% gives 110.
        Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaTexto & "' AS DATETIME))/" & cant & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaTexto & "' AS DATETIME))/" & cant & " * " & dato1 & " /100)," & canDecimales & "),18," & (canDecimales) & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & dato1 & "/100),18," & canDecimales & ")) END " & "", "Precio " & StrConv(Label21.Text.Trim(), VbStrConv.ProperCase) & "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If

    End Sub
    ''' <summary>
    ''' Describes the product query through the shared *Bus fields, opens the picker, and leaves
    ''' Campo_clave_tablas at 0 unless the user confirms with OK.
    ''' </summary>
    Public Sub buscar_producto()
        Dim mostrar_codigo As New BuscarCodigo
        Dim funciones As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        mostrar_codigo.sentencia_where = "P.CODEMPRESA = "
        mostrar_codigo.Text = "Producto"
        mostrar_codigo.ShowDialog()
        If mostrar_codigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Resultado As parametros = DirectCast(mostrar_codigo.ResultadoBusqueda, parametros)
            Campo_clave_tablas = Resultado.CodBuscar
        End If
        mostrar_codigo.Dispose()
    End Sub

    ''' <summary>
    ''' Lists quotes that are not in state 5, that match tipoPrecio and that have tipoventaneta = 1.
    ''' Each entry shows the number with CONTADO/CREDITO for payment mode 0/1, and the date as
    ''' dd/mm/yyyy (style 103).
    ''' </summary>
    Public Sub BuscarPresupuestoXNumero()
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "Presupuesto", "ESTADO <>  5 AND TIPOPRECIO = " & tipoPrecio & " AND tipoventaneta=1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            ' CargarDatos is set to True after the header bindings and before CargarDetalle, which
            ' runs last.
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Generic variant of buscar_producto for any table and columns. It sets no where clause, and a
    ''' cancelled dialog leaves the key at 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim mostrar_codigo As New BuscarCodigo
        Dim funciones As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        mostrar_codigo.Text = nombre_tabla
        mostrar_codigo.ShowDialog()
        If mostrar_codigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Resultado As parametros = DirectCast(mostrar_codigo.ResultadoBusqueda, parametros)
            Campo_clave_tablas = Resultado.CodBuscar
        End If
        mostrar_codigo.Dispose()
    End Sub
    ''' <summary>
    ''' Fills TxtMoneda4 with a suggested price using five passes from the most to the least
    ''' specific match. The passes are client type plus currency TextBox6.Tag plus priority
    ''' TextBox14.Tag; type plus that currency; type plus currency TextBox15.Tag; type plus
    ''' TextBox16.Tag; and finally any row for the client type.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim dato1 As Integer, dato4 As Integer, pasada As Integer
        Dim dato2 As Long
        Dim mayorValor As Decimal, DecimalCot As Decimal, Dec As Decimal, DecS As Decimal
        Dim dts As DataSet
        dts = sentPresupuestoVenta.Producto_Precio(codigo, EmpCodigo)
        Me.detPrecio = dts.Tables("Table")
        mayorValor = 0
        For dato4 = 1 To 5
            pasada = dato4
            For dato1 = 0 To detPrecio.Rows.Count - 1
                dato2 = detPrecio.Rows(dato1).Item("codmoneda")
                ' DecimalPrecio and CotizacionMonedaPrecio run for every row's currency, whether
                ' or not that row matches.
                DecimalPrecio(dato2)
                CotizacionMonedaPrecio(dato2)
                txtPrecio.Text = detPrecio.Rows(dato1).Item("precioventa")
                DecS = txtPrecio.Text
                Select Case pasada
                    Case 1
                        If detPrecio.Rows(dato1).Item("codtipocliente") = tipocliente And detPrecio.Rows(dato1).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(dato1).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(dato1).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            mayorValor = txtPrecio.Text
                            ' Setting the loop counter to 5 ends the outer loop after this pass.
                            ' The inner loop keeps going, though, so the last matching row of the
                            ' pass wins.
                            dato4 = 5
                        End If
                    Case 2
                        If detPrecio.Rows(dato1).Item("codtipocliente") = tipocliente And detPrecio.Rows(dato1).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(dato1).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            mayorValor = txtPrecio.Text
                            dato4 = 5
                        End If
                    Case 3
                        If detPrecio.Rows(dato1).Item("codtipocliente") = tipocliente And detPrecio.Rows(dato1).Item("codmoneda") = TextBox15.Tag Then
                            DecimalCot = TxtMoneda1.Text
                            Dec = TxtMoneda24.Text
                            ' Rows from the last three passes are converted as price × TxtMoneda24
                            ' / TxtMoneda1 and then passed through Ajuste with canDecimales. For
                            ' example, 100 × 7000 / 1 gives 700000 before Ajuste.
                            txtPrecio.Text = sentFuncion.Ajuste(DecS * Dec / DecimalCot, canDecimales)
                            mayorValor = txtPrecio.Text
                            dato4 = 5
                        End If
                    Case 4
                        If detPrecio.Rows(dato1).Item("codtipocliente") = tipocliente And detPrecio.Rows(dato1).Item("codmoneda") = TextBox16.Tag Then
                            DecimalCot = TxtMoneda1.Text
                            Dec = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(DecS * Dec / DecimalCot, canDecimales)
                            mayorValor = txtPrecio.Text
                            dato4 = 5
                        End If
                    Case 5
                        If detPrecio.Rows(dato1).Item("codtipocliente") = tipocliente Then
                            DecimalCot = TxtMoneda1.Text
                            Dec = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(DecS * Dec / DecimalCot, canDecimales)
                            mayorValor = txtPrecio.Text
                            dato4 = 5
                        End If
                End Select
            Next
        Next
        ' With no matching row in any pass, the suggestion stays 0.
        TxtMoneda4.Text = mayorValor
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub
    ''' <summary>
    ''' Totals the client's open invoice and promissory-note balances, each weighted by its
    ''' cotizacion1. For example, 100 at rate 1 plus 50 at rate 7 gives 450. The total is reset
    ''' first, so repeated calls do not add up.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0

        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()

    End Sub

End Class
End Namespace
