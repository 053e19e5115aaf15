' Code-behind for the retail sales form that loads a stored sale into the controls, recomputes its
' totals, suggests prices, works out the customer's credit and handles the toolbar and panel
' buttons. AsignarDataBindsBuscar fills the header from dtDescripcion through temporary bindings,
' removes them, reformats the amounts and then loads the related data, ending with the detail.
' MakeTotales reads the shared detVentas and dtEnvase tables and writes the totals that
' CalcularSaldo, MakeTotalesCobranza and btAceptar_Click later compare against, mainly
' TxtMoneda12. SugerirPrecio writes its answer into txtPrecio and sets RetornarPrioridad as a side
' effect.
Imports System.Data.SqlClient
Imports Stock.SentVentas
Imports Stock.sentVentaBalanza
Imports System.Math
Imports Stock.SentPresupuesto
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The header is fetched using the number in TextBox1, not parameter_busqueda. Each binding
    ''' copies the first row of dtDescripcion into a control. All bindings are removed again further
    ''' down, so only the copied values remain.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long) 'Luego de seleccionado el regitro, se asignan las propiedades a cada control segun la funcionalidad del formulario

        ' TxtMoneda12 is cleared separately because no binding below fills it. It is recalculated
        ' later by MakeTotales.
        TxtMoneda12.Clear()
        ' Any bindings left from the previous record are removed before new ones are added to the
        ' same properties.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ''RECUPERA TODOS LOS DATOS DE LA MONEDA QUE CORRESPONDE AL REGISTRO
        dtDescripcion.Rows.Clear()
        'Buscar en la base
        dtDescripcion = sentVentas.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)))

        ' NRO Ventas RECUPERA EL DATO DE LA BASE Y LO CARGA EN EL TEXT Ventas
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Called by hand so the branch validation logic runs on the value that was just bound, as
        ' if the user had typed it.
        TextBox17_Validated(Nothing, Nothing)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        ' This lookup needs TextBox3.Tag, so it must run after the voucher type binding. The where
        ' text ends with the IP column, and the machine IP is passed as the value to compare
        ' against.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROTIMBRADO"))

        'VARIABLE GLOBAL QUE SE PASA A UNA VARIABLE LOCAL EN LA IMPRESION DE FOMRATOS
        NroTimbrado = TextBox20.Text
        'QUE TRAIGA LA FECHA INICIO VALIDEZ Y LA FECHA VALIDEZ
        FechaValidezInicio = funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
        FechaValidez = funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)

        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADO"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOVENTA"))
        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' The bound payment mode chooses the radio button: 0 selects RadioButton1 and any other
        ' value selects RadioButton2.
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        'MONEDA
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' The currency decimal settings are applied after the currency code is bound and before
        ' the amounts are bound, so the amounts use the right precision.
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
        Label45.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))
        ' Reads row 0 directly, so it needs a stored row and a FECGRA text of at least 16
        ' characters, otherwise Substring throws.
        Label45.Text = Label45.Text + "    " + dtDescripcion.Rows(0)("FECGRA").ToString.Substring(0, 16)

        'Ticket
        Label51.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODTICKET"))
        ' A ticket code above zero means the sale came from a scale ticket. The label then shows
        ' the highest ticket number stored for that code, otherwise it is hidden.
        If Label51.Tag > 0 Then
            Label51.Text = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", Label51.Tag, EmpCodigo)
            Label51.Text = "Ticket Nro: " & Label51.Text
            Label51.Visible = True
        Else
            Label51.Visible = False
        End If
        '-------------------------------

        'Calcula Saldo de Cliente
        SaldoCliente(Me.TextBox2.Tag, Me.TextBox2.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, EmpCodigo)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        'MONEDA BASE
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        ' After the bindings are gone, each amount is reformatted through TextoSQL from its own
        ' current text.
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

        ' The related data is loaded after the header. The detail is loaded last, after the
        ' containers, whose quantities reduce the gross quantity in MakeTotales.
        RecuperarTarjetaRegalo(Val(TextBox1.Text))
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        'AQUI ESTA LLAMANDO AL PROCEDIMIENTO QUE CARGA EL DETALLE DE VENTA

        'Carga Envase
        CargarEnvase()

        CargarDetalle(0)

    End Sub


    ''' <summary>
    ''' Adds up the rows of detVentas into the exempt, taxed, VAT, discount and gross quantity
    ''' totals and writes them to the amount boxes. tipoiva is fixed at 1, so the net amount is
    ''' always taxed minus VAT. descuentogra and descuentoexe are form level and are reset here on
    ''' every call.
    ''' </summary>
    Private Sub MakeTotales()
        'PODRIAMOS TENER EN CUENTA APRA LAS VENTA
        Dim tipoiva As Integer = 1
        descuentogra = 0
        descuentoexe = 0
        Dim Pexenta, Pgravada, Piva, Pdescuento, PcantidadBruta As Decimal
        Dim valorLinea As Decimal
        For p = 1 To detVentas.Rows.Count
            valorLinea = detVentas.Rows(p - 1)("Exenta")
            Pexenta = Pexenta + valorLinea
            valorLinea = detVentas.Rows(p - 1)("Gravada")
            Pgravada = Pgravada + valorLinea
            valorLinea = detVentas.Rows(p - 1)("Iva")
            Piva = Piva + valorLinea
            ' Rows with VAT above zero add their discount plus the absolute SEDECO to
            ' descuentogra. Other rows add only Descuento to descuentoexe. Example: Descuento 5
            ' and SEDECO -2 on a taxed row adds 7.
            If detVentas.Rows(p - 1)("Iva") > 0 Then
                descuentogra = descuentogra + (CDec(detVentas.Rows(p - 1)("Descuento")) + Abs(CDec(detVentas.Rows(p - 1)("SEDECO"))))
            Else
                descuentoexe = descuentoexe + CDec(detVentas.Rows(p - 1)("Descuento"))
            End If
            'PDESCUENTO
            valorLinea = CDec(detVentas.Rows(p - 1)("Descuento")) + Abs(CDec(detVentas.Rows(p - 1)("SEDECO")))
            Pdescuento = Pdescuento + valorLinea
            valorLinea = detVentas.Rows(p - 1)("cantidadBruta")
            PcantidadBruta = PcantidadBruta + valorLinea
            valorLinea = 0
        Next

        'EL ENVASE RESTA EN LA CANTIDAD BRUTA
        For i = 0 To dtEnvase.Rows.Count - 1

            ' Only containers whose ControlarPeso is 0 are subtracted. Example: a gross quantity
            ' of 10 with 3 containers of weight 0.5 becomes 8.5.
            If CInt(dtEnvase.Rows(i)("ControlarPeso")) = 0 Then
                PcantidadBruta = PcantidadBruta - (CDec(dtEnvase.Rows(i)("Cantidad")) * CDec(dtEnvase.Rows(i)("Peso")))
            End If

        Next

        TxtMoneda10.TextoSQL(Pdescuento)

        '''''''El tipo de IVA hay que analizar si debe llegar a la venta
        Dim TotalNeto, totalExenta, totalGravada, totalDescuento, totalIva As Decimal
        totalExenta = Pexenta
        totalGravada = Pgravada
        totalDescuento = Pdescuento
        TxtMoneda9.TextoSQL(totalExenta + totalGravada)
        TxtMoneda7.TextoSQL(totalExenta)
        TxtMoneda8.TextoSQL(totalGravada)
        totalIva = Piva
        Dim decTotalIva As Decimal
        totalIva = Math.Round(totalIva, canDecimales)
        Dim str As String
        ' Both branches do the same thing, and with tipoiva fixed at 1 the second one always runs.
        If tipoiva = 0 Then ' 'ESTO ES CON IVA INCLUIDO
            TxtMoneda11.Text = totalIva
            decTotalIva = totalIva
        Else
            TxtMoneda11.Text = totalIva
            decTotalIva = totalIva
        End If
        TxtMoneda11.TextoSQL(decTotalIva)
        ' Turns the VAT into a dot-decimal string in the Tag. With a comma decimal separator,
        ' 1234,5 becomes 1234.5. Dots are stripped first so the comma can then become the only
        ' dot.
        str = totalIva
        str = str.Replace(".", "")
        str = str.Replace(",", ".")
        TxtMoneda11.Tag = str

        If tipoiva = 1 Then  '(tipo iva 1 no es incluido en el precio)
            TotalNeto = totalGravada - totalIva
        Else
            TotalNeto = totalGravada
        End If

        ' The net amount is rounded to canDecimales and stored in TxtMoneda8.Tag the same way.
        ' Example: taxed 110 and VAT 10 give 100.
        TotalNeto = Math.Round(TotalNeto, canDecimales)
        Dim str2 As String
        str2 = TotalNeto
        str2 = str2.Replace(".", "")
        str2 = str2.Replace(",", ".")
        TxtMoneda8.Tag = str2

        TxtMoneda34.TextoSQL(PcantidadBruta)

        'PRECIO BRUTO
        TxtMoneda12.TextoSQL(totalExenta + totalGravada - totalDescuento)

        ' Credit figures are refreshed only while cmdGrabar is enabled.
        If Me.cmdGrabar.Enabled Then CalcularSaldo()

    End Sub

    ''' <summary>
    ''' Adds up the Importe of every installment in detCobranza into TxtMoneda14. If that sum
    ''' differs from the invoice total in TxtMoneda12, it warns and returns focus to NumericUpDown1.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim Importe As Decimal = 0

        For p As Integer = 1 To detCobranza.Rows.Count
            Dim PImporte As Decimal = detCobranza.Rows(p - 1)("Importe")

            Importe = Importe + PImporte

        Next

        TxtMoneda14.Text = Importe
        ' The comparison below reads the text after TextoSQL has reformatted it, so both sides go
        ' through the same display formatting.
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        Dim TotalCobranza, Total_Factura As Decimal
        TotalCobranza = CDec(TxtMoneda14.Text)
        Total_Factura = CDec(TxtMoneda12.Text)

        If TotalCobranza <> Total_Factura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Does the same sum as MakeTotalesCobranza but formats with TextoText and does not compare
    ''' against the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim Importe As Decimal = 0

        For p As Integer = 1 To detCobranza.Rows.Count

            Importe = Importe + detCobranza.Rows(p - 1)("Importe")

        Next

        TxtMoneda14.Text = Importe
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub

    'Proceso que Sugiere Precio cuando se ingresa el Producto
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long, ByVal TipoCliente As Long) As Decimal
        'Se agrego mas condición para el case, si el tipocliente solo tiene un precio
        'estableciendo solo el tipocliente traer el precio, .
        Dim i As Integer

        'Por si desean reutilizar ´pero el precio de venta de producto esta asociado a la suc perteneciente
        Dim sucursalPertenece As String = Principal.funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", CodSucursal, Principal.EmpCodigo)
        Dim Suc As Long
        If sucursalPertenece = "0" Then
            Suc = CodSucursal
        Else
            Suc = sucursalPertenece
        End If
        detPrecio = sentVentas.ProductoPrecio(CodProducto, EmpCodigo, Suc)
        ' RetornarPrioridad is reset here and for each row, so it stays 0 when nothing matches.
        RetornarPrioridad = 0
        ' With no price rows the loops below do nothing, and the function returns the zero written
        ' here.
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If

        ' Each pass w loosens the match, from customer type plus the form currency plus priority
        ' down to any row. A match sets w to 7 and leaves the inner loop, so Next raises w to 8
        ' and the search ends.
        For w As Integer = 1 To 7
            For i = 0 To detPrecio.Rows.Count - 1
                DecimalPrecio(detPrecio.Rows(i)("CODMONEDA"))
                CotizacionMonedaPrecio(detPrecio.Rows(i)("CODMONEDA"))
                RetornarPrioridad = 0
                Select Case w


                    Case 1
                        'cod. precio en 13258, precioven 9, cod.tipocliente 1
                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(i)("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(i)("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                            w = 7
                            Exit For
                        End If
                    Case 2
                        'precioen 6600, precioven 9000, tipocliente 1, moneda 2
                        If (detPrecio.Rows(i)("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad) Then
                            ' A price found in another currency is converted by multiplying by
                            ' TxtMoneda24 and dividing by TxtMoneda1, using the values set for
                            ' that row's currency. Example: PRECIOVENTA 10, TxtMoneda24 7000 and
                            ' TxtMoneda1 1 give 70000.
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                            w = 7
                            Exit For
                        End If
                    Case 3

                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(i)("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(i)("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                            w = 7
                            Exit For
                        End If
                    Case 4

                        ' Cases 4 and 5 accept the currencies held in TextBox15.Tag and
                        ' TextBox16.Tag, and convert the price like case 2.
                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(i)("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                            w = 7
                            Exit For
                        End If
                    Case 5

                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(i)("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                            w = 7
                            Exit For
                        End If
                    Case 6

                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = TipoCliente Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))

                            RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                            w = 7
                            Exit For
                        End If
                    ' Reached only on pass 7, when nothing matched before. It does not leave the
                    ' loop, so the last row in detPrecio sets the price and the priority.
                    Case Else

                        txtPrecio.TextoSQL(CDec(detPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")

                End Select

            Next
        Next
        ' The text is converted back to Decimal for the return value, so txtPrecio also keeps the
        ' suggested price for display.
        Return txtPrecio.Text
    End Function

    ''' <summary>
    ''' Fills the credit boxes: limit, current balance, this sale in base currency, and the credit
    ''' left. The general customer code gets zeros.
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

            If IsNumeric(TxtMoneda12.Text) Then
                ' Example: a limit of 1,000,000, a balance of 400,000 and a total of 100 at
                ' exchange rate 5000 give a sale of 500,000 and 100,000 available.
                TxtMoneda38.TextoSQL(CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))
                TxtMoneda39.TextoSQL(LimiteCredito - (saldo + (CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))))
            Else
                TxtMoneda38.TextoSQL(0)
                ' If the total is not numeric, the sale counts as zero and only the balance is
                ' taken from the limit.
                TxtMoneda39.TextoSQL(LimiteCredito - saldo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The toolbar buttons only pass the click on to the form's record operations. Imprimir gets
    ''' False here.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir(False)
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

#Region "Botones Desplazamiento"
    ''' <summary>
    ''' The navigation buttons move to the first, previous, next or last record through the matching
    ''' procedures.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub


#End Region


    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' The marker text is set before focus moves, so it is already in txtFocus when that
        ' control receives focus.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Closes the payment panel. When TextBox1 holds a number, an existing sale is shown and the
    ''' panel simply closes.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        If TextBox1.Text <> "" Then
            Panel1.Visible = False
            HabilitarPaneles()
        Else
            ' For a new sale with installments, their sum must equal the invoice total, otherwise
            ' the panel stays open. With no installments the sale is set to RadioButton1, the mode
            ' stored as 0.
            If detCobranza.Rows.Count > 0 Then
                'Antes de llamar a este evento debe verificar que la suma de cuotas suman el total de la factura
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


            ' Focus goes to the save button so the user can save right after confirming payment.
            Me.cmdGrabar.Focus()

        End If

    End Sub

End Class
End Namespace
