' Loads a stored sale into the sales form, recomputes its totals and suggests product prices.
' Buscar lets the user pick a sale through MdBuscador and shows it with AsignarDataBindsBuscar. It
' also sets CargarDatos, so the next VerificarDatos call reloads the dtCodigo list and shows the
' current sale with AsignarDataBinds. Both loaders bind controls to a freshly read dtDescripcion,
' remove the bindings so the controls keep plain values, reformat the amounts, and then load the
' related collections and detail. MakeTotales and the two cobranza routines sum the rows of
' detVentas and detCobranza into the amount boxes, and SugerirPrecio picks a product price by
' trying seven levels of match.
Imports System.Data.SqlClient
Imports System.Math
Imports Funcion
Imports BD
Imports WinPopup
Imports SentAuditoria
Imports SentLimiteCredito
Imports SentRangoComprobanteDetalle
Imports SentCompras
Imports Stock.VentasSalon.Detalle_de_Venta
Imports SentVentas
Imports SentProducto

Namespace Stock
Partial Public Class VentasSalon

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The search lists sales whose state is not 5 and whose TIPOPRECIO is 1, for the current
    ''' company. Each is labelled by voucher type, sale number and client name, with the date as an
    ''' extra column. A returned key of 0 means nothing was chosen and leaves the form untouched.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", "V.CODVENTA", "RTRIM(V.NUMVENTATIMBRADO)", "Buscar Venta", "V.ESTADO <> 5 AND TIPOPRECIO = 1 AND V.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA,103)", "Fecha", "", "", "", "", "", "", "", "", 0L, "100")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            ' Marks the form as showing a searched sale, so VerificarDatos rebuilds the navigation
            ' list before the next move.
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Acts only after a search has set CargarDatos. It reloads the company's sale codes into
    ''' dtCodigo, shows the current one, then clears the flag so later calls do nothing.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = DsRecorrerCodigo(Principal.EmpCodigo, 1)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the sale at the current position of dtCodigo. Bindings are added so each control
    ''' receives the row's value, then removed again. The controls keep plain values, and later
    ''' edits are not pushed back into dtDescripcion.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 is bound to CODVENTA in dtCodigo, which is how it follows the list position. An
        ' empty code means no sale is current, and nothing else is loaded.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODVENTA"))
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        dtDescripcion = DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Called right after the branch bindings so the validation handler sees the loaded branch,
        ' before the client and voucher fields are filled.
        TextBox17_Validated(Nothing, Nothing)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        ' The printer is looked up only after TextBox3.Tag holds the voucher code. That code is
        ' combined with codSucursalPertenece and this machine's IP.
        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND " & "CODCOMPROBANTE = " & TextBox3.Tag & " AND " & "IP" & "", Principal.IpMaquina, Principal.EmpCodigo)
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADO"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOVENTA"))
        ' MODALIDADPAGO travels through RadioButton1.Tag: 0 selects RadioButton1, and any other
        ' value selects RadioButton2.
        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))

        ' Runs once TextBox6.Tag holds the sale's currency code and before the amount boxes
        ' receive their values.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "VUELTO"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRENVIO"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))
        ' Bindings are removed here, but the values already copied into the controls remain.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount box is reformatted from its own text. TxtMoneda9 and TxtMoneda12 are not
        ' bound above, so they are reformatted from whatever they already held.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        ' Related data loads last, once every header field, including currency and voucher, holds
        ' this sale's values.
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarDetalle(0)

    End Sub

    ''' <summary>
    ''' Runs the same loading sequence as AsignarDataBinds, but for a sale chosen by Buscar. The
    ''' code is read from TextBox1, which Buscar has just set. TextBox1 is not bound to dtCodigo
    ''' here, so the navigation list stays as it was until VerificarDatos runs.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Clears the previous sale's rows before the table is replaced with the new read.
        dtDescripcion.Rows.Clear()
        dtDescripcion = DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox17_Validated(Nothing, Nothing)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND " & "CODCOMPROBANTE = " & TextBox3.Tag & " AND " & "IP" & "", Principal.IpMaquina, Principal.EmpCodigo)
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADO"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOVENTA"))
        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "VUELTO"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRENVIO"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarDetalle(0)
    End Sub

    ''' <summary>
    ''' Recomputes the invoice totals from detVentas by summing each row's exenta, gravada, IVA,
    ''' discount and gross quantity. Discounts are also split into descuentogra and descuentoexe.
    ''' For rows (exenta 100) and (gravada 1100, IVA 100, discount 50), TxtMoneda9 shows 1200,
    ''' TxtMoneda10 shows 50, TxtMoneda12 shows 1150 and TxtMoneda8.Tag holds 1000.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Iva As Integer
        ' Iva is fixed at 1, so the branches below take the path that subtracts IVA from the
        ' gravada amount.
        Iva = 1
        ' Both discount accumulators are shared fields and are reset to their default before
        ' summing.
        descuentogra = Nothing
        descuentoexe = Nothing
        Dim Iva5 As Decimal
        Dim I As Integer, auxExenta As Decimal, auxGravada As Decimal, GravadaAux5 As Decimal
        Dim auxIva As String
        Dim auxGrava10 As Decimal
        Dim auxival As Decimal
        Dim auxGravada2 As String
        Dim cantidad As Decimal
        Dim Tamaño As Integer = detVentas.Rows.Count

        ' Rows are read at I - 1 because the loop counts from 1. An empty detVentas leaves every
        ' sum at zero.
        For I = 1 To Tamaño
            auxival = detVentas.Rows(I - 1).Item("Exenta")

            auxExenta = auxExenta + CDec(auxival)

            auxival = detVentas.Rows(I - 1).Item("Gravada")
            auxGravada = auxGravada + CDec(auxival)

            auxival = detVentas.Rows(I - 1).Item("Iva")
            Iva5 = Iva5 + CDec(auxival)


            ' A row with positive IVA counts its discount as gravada; zero or negative IVA counts
            ' it as exenta.
            If detVentas.Rows(I - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + CDec(detVentas.Rows(I - 1).Item("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(detVentas.Rows(I - 1).Item("Descuento"))
            End If
            auxival = detVentas.Rows(I - 1).Item("Descuento")
            auxGrava10 = auxGrava10 + CDec(auxival)

            auxival = detVentas.Rows(I - 1).Item("CantidadBruta")
            cantidad = cantidad + CDec(auxival)
            auxival = Nothing
        Next
        TxtMoneda10.TextoSQL(auxGrava10)
        TxtMoneda9.TextoSQL(auxGravada + auxExenta)

        TxtMoneda7.TextoSQL(auxExenta)
        TxtMoneda8.TextoSQL(auxGravada)


        ' IVA is rounded to canDecimales before it is shown and before it is used for the net
        ' gravada amount.
        Iva5 = Math.Round(Iva5, canDecimales)
        Dim iva2 As Decimal
        If Iva = 0 Then
            TxtMoneda11.Text = Iva5
            iva2 = Iva5
        Else
            TxtMoneda11.Text = Iva5
            iva2 = Iva5
        End If

        TxtMoneda11.TextoSQL(iva2)
        ' The Tag holds a SQL-style number: dots are removed from the string form and the comma
        ' becomes a dot. Under a culture with a comma decimal separator, 1234,5 becomes 1234.5.
        auxIva = Iva5
        auxIva = auxIva.Replace(".", "")
        auxIva = auxIva.Replace(",", ".")
        TxtMoneda11.Tag = auxIva
        If Iva = 1 Then
            ' Gravada sums include IVA. Subtracting it gives the taxable base stored in
            ' TxtMoneda8.Tag, while TxtMoneda8 itself shows the IVA-inclusive sum.
            GravadaAux5 = auxGravada - Iva5
        Else
            GravadaAux5 = auxGravada
        End If
        GravadaAux5 = Math.Round(GravadaAux5, canDecimales)
        auxGravada2 = GravadaAux5
        auxGravada2 = auxGravada2.Replace(".", "")
        auxGravada2 = auxGravada2.Replace(",", ".")
        TxtMoneda8.Tag = auxGravada2
        TxtMoneda34.TextoSQL(cantidad)

        ' The net total is exenta plus gravada minus every discount, without subtracting IVA.
        TxtMoneda12.TextoSQL((auxGravada + auxExenta - auxGrava10))
        ' The balance is recomputed only while saving is enabled.
        If cmdGrabar.Enabled = True Then CalcularSaldo()
    End Sub

    ''' <summary>
    ''' Sums the Importe of every detCobranza row into TxtMoneda14 and compares it with the invoice
    ''' total in TxtMoneda12. Both boxes must hold text that CDec can parse. On a mismatch, such as
    ''' payments of 500 and 600 against 1150, the popup warns and focus moves to NumericUpDown1.
    ''' Nothing is changed or blocked.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim totalimporte As Decimal = Nothing
        Dim I As Integer
        Dim total As Decimal
        Dim totalaux As Decimal
        Dim Tamaño As Integer = detCobranza.Rows.Count
        For I = 1 To Tamaño

            Dim auxImporte As Decimal = detCobranza.Rows(I - 1).Item("Importe")
            totalimporte += auxImporte
        Next
        TxtMoneda14.Text = totalimporte
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        total = CDec(TxtMoneda14.Text)
        totalaux = CDec(TxtMoneda12.Text)
        If total <> totalaux Then
            Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Makes the same sum as MakeTotalesCobranza but only displays it, formatted with TextoText. It
    ''' skips the comparison with the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim totalimporte As Decimal = Nothing
        Dim I As Integer
        Dim Tamaño As Integer = detCobranza.Rows.Count
        For I = 1 To Tamaño
            totalimporte += detCobranza.Rows(I - 1).Item("Importe")
        Next
        TxtMoneda14.Text = totalimporte
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
    ''' <summary>
    ''' Chooses a sale price from the product's price rows for this company and branch, trying seven
    ''' levels from most to least specific; the first matching row wins. Prices in the sale currency
    ''' (TextBox6.Tag) are used as stored. Other levels convert with PRECIOVENTA × TxtMoneda24 /
    ''' TxtMoneda1, so 10 with 7000 and 1 gives 70000. RetornarPrioridad holds the matched row's
    ''' priority.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long, ByVal TipoCliente As Long) As Decimal
        detPrecio = ProductoPrecio(CodProducto, Principal.EmpCodigo, CodSucursal)
        Dim a As Integer

        RetornarPrioridad = 0
        ' With no price rows, both loops do nothing, so the price is 0 and RetornarPrioridad stays
        ' 0.
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If
        For b = 1 To 7
            For a = 0 To detPrecio.Rows.Count - 1
                ' Set up for each row's own currency before the row is tested, so a converting
                ' case uses that row's settings.
                DecimalPrecio(detPrecio.Rows(a).Item("CODMONEDA"))
                CotizacionMonedaPrecio(detPrecio.Rows(a).Item("CODMONEDA"))
                ' Reset for every row. Only a matching row leaves a value, because a match exits
                ' the row loop right after setting it.
                RetornarPrioridad = 0
                Select Case b


                    ' Level 1: client type, sale currency and priority all match, so the price
                    ' needs no conversion.
                    Case 1
                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(a).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            ' Setting b to 7 and leaving the row loop makes the outer Next step b
                            ' to 8, which ends both loops.
                            b = 7
                            Exit For
                        End If
                    ' Level 2: client type and priority match in any currency, so the price is
                    ' converted.
                    Case 2


                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODPRIORIDAD") = CodPrioridad Then
                            ' A TxtMoneda1 value of zero makes this Decimal division throw.
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            b = 7
                            Exit For
                        End If

                    ' Level 3: client type and sale currency match, ignoring priority, so the
                    ' stored price is used.
                    Case 3

                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            b = 7
                            Exit For
                        End If
                    ' Levels 4 and 5 accept the currencies held in TextBox15.Tag and TextBox16.Tag
                    ' and convert the price.
                    Case 4

                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            b = 7
                            Exit For
                        End If

                    Case 5

                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            b = 7
                            Exit For
                        End If
                    ' Level 6: only the client type has to match.
                    Case 6

                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            b = 7
                            Exit For
                        End If

                    ' Level 7 accepts every row and does not exit, so the last row in detPrecio
                    ' sets both the price and RetornarPrioridad.
                    Case Else
                        txtPrecio.TextoSQL((CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                End Select
            Next
        Next
        ' The text in txtPrecio is converted implicitly to Decimal for the return.
        Return txtPrecio.Text
    End Function

End Class
End Namespace
