' Loads a stored retail sale into the cash-register form and keeps its total, payment and credit
' fields in step with the detail tables. AsignarDataBindsBuscar binds each header control to the
' first row of dtDescripcion so it picks up the stored values. It then removes every binding so
' those values stay as plain editable text, and reloads the related grids. MakeTotales sums the
' sale lines (detVentas) and packaging rows (dtEnvase) into the total fields, and calls
' CalcularSaldo only while cmdGrabar is enabled. The two MakeTotalesCobranza methods total the
' installment table against the invoice total, and SugerirPrecio picks a product price by walking
' price priorities.
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO.File


Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the sale whose code is in TextBox1. Every control is bound to dtDescripcion to copy
    ''' that row's values in, and once all values have been read the bindings are dropped again.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TxtMoneda12.Clear()
        ' Old bindings must be removed before new ones are added, because WinForms throws when a
        ' second binding targets the same property of a control.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        ' The query result replaces the table outright. From here on, every binding and every read
        ' of Rows(0) assumes it returned at least one row.
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Binding does not raise Validated, so the branch handler is run by hand to process the
        ' branch number that was just bound.
        TextBox17_Validated(Nothing, Nothing)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' Must follow the TextBox3 binding because it reads the voucher code from its Tag. The
        ' filter text ends with the IP column, and IpMaquina is passed as the value for it.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        ' Read right after binding, so it holds the loaded row's stamp number.
        NroTimbrado = TextBox20.Text
        ' SQL Server style 103 returns the validity dates as dd/mm/yyyy text.
        FechaValidezInicio = funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        FechaValidez = funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' A payment mode of 0 checks RadioButton1 and reloads or clears the recorded collection.
        ' Any other mode checks RadioButton2.
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True

            Dim codCobro As String
            codCobro = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", EmpCodigo)
            ' The string code is compared numerically under VB's loose typing. A positive value
            ' means a receipt row exists, so its payment lines are loaded.
            If codCobro > 0 Then
                CargarFormaDeCobro(codCobro)
            Else
                limpiarFormaCobro()
            End If

        Else
            RadioButton2.Checked = True
        End If
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' Both run after the currency code is bound and before the amount fields are, so they see
        ' the loaded currency.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
        Label45.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        ' Appends four spaces and the first 16 characters of FECGRA's text. Substring throws if
        ' that text is shorter than 16 characters.
        Label45.Text = Label45.Text & "    " & dtDescripcion.Rows(0).Item("FECGRA").ToString.Substring(0, 16)
        Label51.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODTICKET"))
        ' A positive ticket code links the sale to a scale ticket, and the label then shows the
        ' highest NUMTICKET recorded under that code.
        If Label51.Tag > 0 Then
            Label51.Text = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", Label51.Tag, EmpCodigo)
            Label51.Text = "Ticket Nro: " & Label51.Text
            Label51.Visible = True
        Else
            Label51.Visible = False
        End If


        ' Runs while the bindings are still live, so it receives the loaded client, currency,
        ' exchange value and sale date.
        SaldoCliente(TextBox2.Tag, TextBox2.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, EmpCodigo)

        ' Once the bindings are gone, each amount field is passed its own text through TextoSQL.
        ' TxtMoneda9 and TxtMoneda12 were never bound, so they are reformatted from whatever they
        ' already hold; TxtMoneda12 was cleared at the start.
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

        ' The dependent grids load last, after the header fields they may read have been set.
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarEnvase()
        CargarDetalle(0)
    End Sub
    ''' <summary>
    ''' Recomputes the sale totals from detVentas. Example with two rows, Exenta 0/100, Gravada
    ''' 110/0, Iva 10/0, Descuento 5/2, SEDECO -1/0: exempt 100, taxed 110, IVA 10, discount
    ''' (5+1)+(2+0)=8, total 202, net taxed 100.
    ''' </summary>
    Private Sub MakeTotales()
        Dim TipoNumero As Integer
        ' TipoNumero is fixed at 1, so taxed amounts are always treated as IVA-inclusive further
        ' down.
        TipoNumero = 1
        Dim regExo As Decimal
        Dim regGrav As Decimal
        Dim regGravNeto As Decimal
        Dim totalIva As Decimal
        Dim i As Integer

        ' These class-level discount accumulators are reset here because the loop only adds to
        ' them.
        descuentogra = 0
        descuentoexe = 0
        Dim totoCanti As Decimal
        Dim totalIvaAnterior As Decimal
        Dim descuento As Decimal
        Dim strNumero As String
        Dim strAux As String

        Dim cantRegistros As Integer = detVentas.Rows.Count
        Dim monto As Decimal

        For i = 1 To cantRegistros
            monto = detVentas.Rows(i - 1)("Exenta")
            regExo = regExo + monto

            monto = detVentas.Rows(i - 1)("Gravada")
            regGrav = regGrav + monto

            monto = detVentas.Rows(i - 1)("Iva")
            totalIva = totalIva + monto

            '-------------------------- 25/03/2014------------------------

            If detVentas.Rows(i - 1)("Iva") > 0 Then
                ' Rows with positive IVA add their discount plus the absolute SEDECO to the taxed
                ' discount. Other rows add only Descuento to the exempt discount.
                descuentogra = descuentogra + (CDec(detVentas.Rows(i - 1)("Descuento")) + Abs(CDec(detVentas.Rows(i - 1)("SEDECO"))))
            Else
                descuentoexe = descuentoexe + CDec(detVentas.Rows(i - 1)("Descuento"))
            End If
            '------------------------------------------------------------------------

            monto = CDec(detVentas.Rows(i - 1)("Descuento")) + Abs(CDec(detVentas.Rows(i - 1)("SEDECO")))
            ' Unlike the split above, the overall discount includes the absolute SEDECO for every
            ' row.
            descuento = descuento + monto

            monto = detVentas.Rows(i - 1)("cantidadBruta")
            totoCanti = totoCanti + monto
            monto = 0
        Next

        ' Packaging rows whose ControlarPeso is 0 remove their weight from the gross quantity. For
        ' example, 3 units of weight 0.5 turn 12 into 10.5.
        For i = 0 To dtEnvase.Rows.Count - 1
            If CInt(dtEnvase.Rows(i)("ControlarPeso")) = 0 Then
                totoCanti = totoCanti - (CDec(dtEnvase.Rows(i)("Cantidad")) * CDec(dtEnvase.Rows(i)("Peso")))
            End If
        Next

        TxtMoneda10.TextoSQL(descuento)
        TxtMoneda9.TextoSQL(regExo + regGrav)
        TxtMoneda7.TextoSQL(regExo)
        TxtMoneda8.TextoSQL(regGrav)
        ' IVA is rounded to the currency's decimals before it is displayed and before it is
        ' subtracted from the taxed amount.
        totalIva = Round(totalIva, canDecimales)

        If TipoNumero = 0 Then
            TxtMoneda11.Text = totalIva
            totalIvaAnterior = totalIva
        Else
            TxtMoneda11.Text = totalIva
            totalIvaAnterior = totalIva
        End If
        TxtMoneda11.TextoSQL(totalIvaAnterior)

        ' The Decimal becomes culture-formatted text; thousands dots are then removed and the
        ' comma becomes a dot, so "1.234,5" turns into "1234.5". This relies on a culture with
        ' comma decimals.
        strNumero = totalIva
        strNumero = strNumero.Replace(".", "")
        strNumero = strNumero.Replace(",", ".")
        TxtMoneda11.Tag = strNumero


        If TipoNumero = 1 Then
            regGravNeto = regGrav - totalIva
        Else
            regGravNeto = regGrav
        End If
        regGravNeto = Round(regGravNeto, canDecimales)
        strAux = regGravNeto
        strAux = strAux.Replace(".", "")
        strAux = strAux.Replace(",", ".")
        TxtMoneda8.Tag = strAux
        ' Net quantity after the packaging deduction.
        TxtMoneda34.TextoSQL(totoCanti)

        ' Invoice total is exempt plus taxed minus the overall discount, 202 in the example above.
        TxtMoneda12.TextoSQL((regExo + regGrav) - descuento)
        ' Credit figures are recomputed only while the form is in an editable state.
        If cmdGrabar.Enabled Then
            CalcularSaldo()
        End If
    End Sub
    ''' <summary>
    ''' Sums the installment amounts into TxtMoneda14 and compares the result with the invoice total
    ''' in TxtMoneda12. A mismatch shows a warning and moves focus, but does not undo anything.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim ImporteCobranza As Decimal
        Dim total As Decimal
        Dim totalFactura As Decimal
        Dim i As Integer
        Dim cantRegistros As Integer = detCobranza.Rows.Count
        Dim monto As Decimal
        For i = 1 To cantRegistros
            monto = detCobranza.Rows(i - 1)("Importe")
            ImporteCobranza += monto
        Next

        TxtMoneda14.Text = ImporteCobranza
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        total = CDec(TxtMoneda14.Text)
        totalFactura = CDec(TxtMoneda12.Text)
        If total <> totalFactura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but it only formats the result with TextoText and performs
    ''' no comparison with the invoice.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim ImporteCobranza As Decimal
        Dim i As Integer
        Dim cantRegistros As Integer = detCobranza.Rows.Count
        For i = 1 To cantRegistros
            ImporteCobranza += detCobranza.Rows(i - 1)("Importe")
        Next
        TxtMoneda14.Text = ImporteCobranza
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
    ''' <summary>
    ''' Returns the price chosen for the product, also leaving it in txtPrecio and its priority code
    ''' in RetornarPrioridad. Priorities 1 to 6 are tried in order, and the first row matching the
    ''' current priority wins. Setting Prioridad to 7 and exiting the inner loop ends the outer loop
    ''' as well, since the counter then moves past 7.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, CodSucursal As Long, CodPrioridad As Long, TipoCliente As Long) As Decimal

        Dim Indice, Prioridad As Integer
        Dim CodSucPertenece As Long
        Dim sucPerteneciente As String

        sucPerteneciente = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", CodSucursal, EmpCodigo)
        ' A parent code of "0" means the branch keeps its own prices; otherwise the parent
        ' branch's prices are used.
        If sucPerteneciente = "0" Then
            CodSucPertenece = CodSucursal
        Else
            CodSucPertenece = sucPerteneciente
        End If

        detPrecio = sentVentas.ProductoPrecio(CodProducto, EmpCodigo, CodSucPertenece)

        RetornarPrioridad = 0

        ' With no price rows the loops do nothing, so the price returned is 0.
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If

        ' Priorities 1 and 3 copy the price unchanged when the row's currency equals the sale
        ' currency. Priorities 2, 4, 5 and 6 convert it. The Case Else pass has no match
        ' condition, so each row overwrites the last, and the final row's converted price wins.
        For Prioridad = 1 To 7 '<---------- segun la tabla prioridadprecio

            For Indice = 0 To detPrecio.Rows.Count - 1

                ' Both helpers run for each row with that row's currency before any conversion
                ' uses TxtMoneda24.
                DecimalPrecio(detPrecio.Rows(Indice).Item("CODMONEDA"))
                CotizacionMonedaPrecio(detPrecio.Rows(Indice).Item("CODMONEDA"))

                RetornarPrioridad = 0

                Select Case Prioridad

                    Case 1
                        If detPrecio.Rows(Indice).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(Indice).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(Indice).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(Indice).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(Indice).Item("CODPRIORIDAD")
                            Prioridad = 7
                            Exit For
                        End If

                    Case 2
                        If detPrecio.Rows(Indice).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(Indice).Item("CODPRIORIDAD") = CodPrioridad Then
                            ' The conversion is price times TxtMoneda24 divided by TxtMoneda1. For
                            ' example, 10 × 7000 / 1 = 70000. If TxtMoneda1 is 0, the division
                            ' throws.
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(Indice).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(Indice).Item("CODPRIORIDAD")
                            Prioridad = 7
                            Exit For
                        End If

                    Case 3
                        If detPrecio.Rows(Indice).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(Indice).Item("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(Indice).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(Indice).Item("CODPRIORIDAD")
                            Prioridad = 7
                            Exit For
                        End If

                    Case 4
                        If detPrecio.Rows(Indice).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(Indice).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(Indice).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(Indice).Item("CODPRIORIDAD")
                            Prioridad = 7
                            Exit For
                        End If

                    Case 5
                        If detPrecio.Rows(Indice).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(Indice).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(Indice).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(Indice).Item("CODPRIORIDAD")
                            Prioridad = 7
                            Exit For
                        End If

                    Case 6
                        If detPrecio.Rows(Indice).Item("CODTIPOCLIENTE") = TipoCliente Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(Indice).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(Indice).Item("CODPRIORIDAD")
                            Prioridad = 7
                            Exit For
                        End If

                    Case Else
                        txtPrecio.TextoSQL((CDec(detPrecio.Rows(Indice).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = detPrecio.Rows(Indice).Item("CODPRIORIDAD")

                End Select

            Next

        Next

        Return txtPrecio.Text

    End Function
    ''' <summary>
    ''' For the general client every credit field is zeroed. Otherwise, with limit 1000, balance
    ''' 400, and total 50 at rate 5, the sale counts as 250 and the available credit is
    ''' 1000-(400+250)=350.
    ''' </summary>
    Private Sub CalcularSaldo()
        If TextBox2.Tag = CLIENTESGENERALES Then
            TxtMoneda36.TextoSQL(0)
            TxtMoneda37.TextoSQL(0)
            TxtMoneda38.TextoSQL(0)
            TxtMoneda39.TextoSQL(0)
        Else
            TxtMoneda36.TextoSQL(LimiteCredito)
            TxtMoneda37.TextoSQL(saldo)
            ' If the total is not numeric, the sale counts as 0 and the available credit is just
            ' the limit minus the balance.
            If IsNumeric(TxtMoneda12.Text) Then
                TxtMoneda38.TextoSQL(CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))
                TxtMoneda39.TextoSQL(LimiteCredito - (saldo + (CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))))
            Else
                TxtMoneda38.TextoSQL(0)
                TxtMoneda39.TextoSQL(LimiteCredito - saldo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each toolbar handler only forwards to the form action of the same name.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Imprimir(False)
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        ' The text is set before focusing, so anything reading txtFocus when it gains focus sees
        ' "linea".
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' When a sale is loaded, the panel simply closes. For a new sale, installments must add up to
    ''' the invoice total or the panel stays open; with no installments, RadioButton1 is forced.
    ''' </summary>
    Private Sub btAceptar_Click(sender As Object, e As EventArgs) Handles btAceptar.Click
        If TextBox1.Text <> "" Then
            Panel1.Visible = False
            HabilitarPaneles()
        Else
            If detCobranza.Rows.Count > 0 Then
                If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                    Mensaje("El Total de Cuota debe ser igual al Total de Factura", WinPopup1)
                    TextBox22.Focus()
                    Exit Sub
                End If
            Else
                RadioButton1.Checked = True
            End If
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If
    End Sub
End Class
End Namespace
