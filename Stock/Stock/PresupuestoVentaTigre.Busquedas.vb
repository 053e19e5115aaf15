' Handles the lookups, field syncing and stock and price checks of a sales quotation form. Pairs
' of radio buttons are mirrored into TextBox11 and TextBox13, which hold 0/1 flags, and each text
' box drives its radio buttons back. Search dialogs leave the chosen key in Campo_clave_tablas,
' with Campo_numero_tablas and Campo_descripcion_tablas read beside it, and callers read these
' after the call, treating 0 as no selection. Several methods share the reader field dr, so each
' closes it before another method reuses it. Option Compare Text makes string comparisons such as
' the cmdGrabar.Text checks ignore case.
Option Compare Text
Imports System.Data.SqlClient
Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source of the invoice and promissory-note balance readers that
    ''' saldoclienteSoloFacturayPagare totals.
    ''' </summary>
    Private ReadOnly SentSaldoCliente As SentSaldoCliente.SaldoCliente

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        ' The IVA mode is written only while saving is enabled and the detail grid is empty, so
        ' every loaded line shares one mode.
        If cmdGrabar.Enabled = True And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = True Then TextBox11.Text = 0 Else TextBox11.Text = 1     '0=iva incluido,1=iva no incluido

        Else
            ' Once lines exist, the warning appears only in the two save modes; otherwise the
            ' click is ignored without a message.
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then Mensaje("Solo puede definir antes de cargar el detalle...")
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ' Both option handlers write TextBox13, and on a switch both fire with the same result:
        ' RadioButton1 unchecking writes 1 and RadioButton2 checking writes "1".
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then TextBox13.Text = 1 Else TextBox13.Text = 0
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then TextBox13.Text = "0" Else TextBox13.Text = "1"
        End If
    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        ' Val returns 0 for empty or non-numeric text, so anything other than 1 selects
        ' RadioButton4. Setting RadioButton4 raises its handler, which writes back the same value,
        ' so TextChanged does not loop.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True : RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False : RadioButton4.Checked = True
        End If
    End Sub

    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged
        ' Any value other than 1, including empty text, selects RadioButton1.
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False : RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True : RadioButton2.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Loads the company's quotation settings. If several rows come back, the last one wins. Any
    ''' failure is swallowed and leaves the earlier values in place, and the inner Finally closes
    ''' the reader whenever it was opened.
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
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception

        End Try

    End Sub
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        ' Up and Down arrows move focus between the neighbouring currency fields.
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda4.Focus()
            Case Keys.Down : TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        ' Checks the entered quantity against stock after the field loses focus. If the product
        ' has no row for this branch the loop body never runs and no check is made.
        Dim existencia, cantidad As Decimal
        Dim existenciatotal As Decimal
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        dr = sentPresupuestoVenta.Producto_Sucursal(Val(TextBox9.Tag), SucCodigo)
        Try
        cantidad = TxtMoneda3.Text
        existenciatotal = SentVentas.ExistenciaTotalProducto(TextBox9.Tag, EmpCodigo)
        While dr.Read
            existencia = dr.Item("cantidad")
            ' With StockNegativo = 0 the branch's own stock must be positive and cover the
            ' quantity. Otherwise the quantity may exceed it after the user confirms.
            If StockNegativo = 0 Then
                If existencia <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > existencia Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else
                ' Example: quantity 20 and company-wide total 15 takes this path. Quantity 10 with
                ' 4 in the branch and 15 in total takes the partial path below. The two conditions
                ' cannot both hold.
                If TxtMoneda3.Text > existenciatotal Then
                    confirmarVentaMercaderiaSinStock2(existenciatotal)
                    ' An empty answer is treated the same as SI, so the existence view opens
                    ' unless the user explicitly refuses.
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then verexistencias(TextBox9.Tag)
                    End If
                End If
                If TxtMoneda3.Text > existencia And TxtMoneda3.Text <= existenciatotal Then ' verifica la mayor diferencia entre sucursales., si F9 o si TAB
                    confirmarVentaMercaderiaSinStockParcial(existencia, existenciatotal)
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then verexistencias(TextBox9.Tag)
                    Else
                        ' Refusing a partial-stock sale clears the detail line and returns to the
                        ' product field.
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If
        End While
        Finally
            dr.Close()
        End Try
    End Sub
    Private Sub ImprimirPresupuesto()
        ' sino is reset before the discount confirmation so an answer from an earlier dialog is
        ' not reused.
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Presupuesto ??"
        msg.ShowDialog()
        If msg.DialogResult = DialogResult.Yes Then
            sino = ""
            If porcen > 0 Then confirmarImpresiondescuento()
            ' The printer is looked up only once; later prints reuse the stored name. Lookup
            ' errors are swallowed, which falls through to the no-printer message.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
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
                ImpPresupuesto(nomImpresora)
            End If
        End If
        msg.Dispose()
    End Sub
    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        BuscarPresupuestoXNumero()
    End Sub

    Sub buscar()
        ' Opens the product picker, then rebinds TextBox9 to the code of the chosen product.
        Dim ds1 As New Data.DataSet
        buscar_producto()
        ' Existing bindings are cleared first because WinForms rejects a second binding on the
        ' same Text property.
        TextBox9.DataBindings.Clear()
        ds1.Dispose() : ds1.Clear()
        ds1 = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds1, "Table.NUMCODIGO"))
    End Sub

    Private Sub BuscarProductos()
        Dim campo As String
        Dim cotizacionIVA As String

        ' Turns the rate typed in local format into SQL form, e.g. "1.234,50" becomes "1234.50".
        campo = TxtMoneda1.Text
        campo = campo.Replace(".", "")
        campo = campo.Replace(",", ".")

        ' A zero rate becomes 1, because the price expression divides by it.
        If NumeroSql(campo, campo) AndAlso Decimal.Parse(campo, Globalization.CultureInfo.InvariantCulture) = 0 Then
            campo = "1"
        End If
        ' Only the parsed number, not the raw text, is concatenated into the query.
        If Not NumeroSql(campo, campo) Then Exit Sub

        If CALCIVA = 0 Then
            cotizacionIVA = TxtMoneda19.Text
        Else
            cotizacionIVA = CDec(TxtMoneda22.Text)
        End If
        cotizacionIVA = cotizacionIVA.Replace(".", "")
        cotizacionIVA = cotizacionIVA.Replace(",", ".")
        ' The IVA percentage comes from TxtMoneda19 when CALCIVA is 0, else from TxtMoneda22, and
        ' is normalised the same way.
        If Not NumeroSql(cotizacionIVA, cotizacionIVA) Then Exit Sub

        ' Prices in another currency are converted with the latest rate at the date in TextBox5
        ' and divided by the form's rate, then IVA is added. Example: price 100, rate 7000, form
        ' rate 7000, IVA 10 gives 110. The date text has quotes doubled before being embedded.
        Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO" _
                            & " LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO" _
                            & " LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE",
                            "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "",
                            "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad",
                             "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & campo & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & campo & " * " & cotizacionIVA & " /100)," _
             & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & cotizacionIVA & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase), "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Parses with invariant culture and Number style, which allows thousands separators. On
    ''' success it writes the canonical invariant text into valor, e.g. "1,234.50" becomes
    ''' "1234.50". Callers may pass the same variable for both arguments because texto is taken by
    ''' value.
    ''' </summary>
    Private Shared Function NumeroSql(ByVal texto As String, ByRef valor As String) As Boolean
        Dim numero As Decimal
        If Not Decimal.TryParse(texto, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, numero) Then Return False
        valor = numero.ToString(Globalization.CultureInfo.InvariantCulture)
        Return True
    End Function

    Sub buscar_producto()
        Dim frmB As New BuscarCodigo    'creamos una intancia del buscador
        Dim fn As New Funcion.Funcion   'creando un obj del Sentencia Sql

        ' Resets the result and fills the shared search settings before opening the picker
        ' modally. Cancelling leaves Campo_clave_tablas at 0.
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        frmB.sentencia_where = "P.CODEMPRESA = " & ""
        frmB.Text = "Producto"
        frmB.ShowDialog()
        '----------------------------------------
        If frmB.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros                    'Recibimos resultados
            res = frmB.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar          'Si no se le pone dice que el parametro es ByRef
        End If
        '----------------------------------------
        frmB.Dispose()
    End Sub

    Sub BuscarPresupuestoXNumero()
        ' Lists quotations of the current price type whose ESTADO is not 5.
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)",
                "Presupuesto", "ESTADO <>  5 AND TIPOPRECIO = " & tipoPrecio & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            ' The header bindings are set and CargarDatos raised before CargarDetalle loads the
            ' lines.
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Generic picker: the caller supplies the table, description, key and number columns, and the
    ''' chosen key comes back in Campo_clave_tablas, or 0 on cancel.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim frmB As New BuscarCodigo    'creamos una intancia del buscador
        Dim fn As New Funcion.Funcion   'creando un obj del Sentencia Sql

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        frmB.Text = nombre_tabla
        frmB.ShowDialog()
        '----------------------------------------
        If frmB.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros                    'Recibimos resultados
            res = frmB.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar          'Si no se le pone dice que el parametro es ByRef
        End If
        '----------------------------------------
        frmB.Dispose()
    End Sub

    ''' <summary>
    ''' Suggests a price in up to five passes over the product's prices, each less specific:
    ''' customer type with form currency and priority; customer type with form currency; customer
    ''' type with the TextBox15 currency; customer type with the TextBox16 currency; any row for the
    ''' customer type.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long)
        Dim r, i As Integer
        Dim Ds As DataSet
        Dim p_precio, precio, Decimal1, Decimal2 As Decimal
        Dim moneda_precio As Long
        Ds = sentPresupuestoVenta.Producto_Precio(codigo, EmpCodigo)
        detPrecio = Ds.Tables("Table")
        p_precio = 0
        r = 1
Inicio:
        ' A match sets r to 5, and the increment after Next makes it 6, which ends the GoTo loop.
        ' Without a match p_precio stays 0.
        For i = 0 To detPrecio.Rows.Count - 1
            moneda_precio = detPrecio.Rows(i).Item("codmoneda")
            DecimalPrecio(moneda_precio)
            CotizacionMonedaPrecio(moneda_precio)
            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
            precio = txtPrecio.Text
            Select Case r
                Case 1
                    If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                        txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                        txtPrecio.TextoSQL(txtPrecio.Text)
                        p_precio = txtPrecio.Text
                        r = 5 : Exit For
                    End If
                Case 2
                    If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                        txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                        txtPrecio.TextoSQL(txtPrecio.Text)
                        p_precio = txtPrecio.Text
                        r = 5 : Exit For
                    End If
                Case 3
                    If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                        Decimal1 = TxtMoneda1.Text
                        Decimal2 = TxtMoneda24.Text
                        ' Converts as price × TxtMoneda24 ÷ TxtMoneda1, rounded to canDecimales.
                        ' Example: 10 × 7000 ÷ 1 gives 70000.
                        txtPrecio.Text = sentFuncion.Ajuste((precio * Decimal2) / Decimal1, canDecimales)
                        p_precio = txtPrecio.Text
                        r = 5 : Exit For
                    End If
                Case 4
                    If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                        Decimal1 = TxtMoneda1.Text
                        Decimal2 = TxtMoneda24.Text

                        txtPrecio.Text = sentFuncion.Ajuste((precio * Decimal2) / Decimal1, canDecimales)
                        p_precio = txtPrecio.Text
                        r = 5 : Exit For
                    End If
                Case 5
                    ' This pass has no Exit For, so the last matching row sets the price.
                    If detPrecio.Rows(i).Item("codtipocliente") = tipocliente Then
                        Decimal1 = TxtMoneda1.Text
                        Decimal2 = TxtMoneda24.Text
                        txtPrecio.Text = sentFuncion.Ajuste((precio * Decimal2) / Decimal1, canDecimales)
                        p_precio = txtPrecio.Text
                        r = 5
                    End If
            End Select
        Next : r = r + 1
        If r <= 5 Then GoTo Inicio
        TxtMoneda4.Text = p_precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub

    ''' <summary>
    ''' Totals the customer's open balance in local terms as saldo × cotizacion1 over invoices, then
    ''' promissory notes. Example: saldo 100 at rate 7000 adds 700000.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        ' Closed before the second query because both queries share the reader field dr.
        dr.Close()

        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim buscador As Object
        buscador = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        ' Characters outside the allowed list are cleared to 0 and suppressed below.
        If InStr(buscador, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        ' Asterisk opens the branch search and is not typed into the box. A selection fills the
        ' code, number and description.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            ' Up keeps focus here, since this is the first field of the sequence.
            Case Keys.Up : TextBox17.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        ' Validation runs only in edit mode, and an empty entry is skipped. A Tag of 0 means the
        ' branch number was not found for the company.
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
            End If
        End If
    End Sub
End Class
End Namespace
