' Loads a saved retail sale's header into the form and computes the sale and collection totals
' from in-memory detail tables. AsignarDataBinds and AsignarDataBindsBuscar follow the same
' sequence: clear old bindings, fetch the header row into dtDescripcion, bind the controls, read
' the values that depend on it, unbind, reformat the amount boxes with TextoSQL, then load the
' related grids. MakeTotales sums detVentas and dtEnvase into the totals boxes and can call
' CalcularSaldo. MakeTotalesCobranza checks the detCobranza sum against TxtMoneda12, the net total
' that MakeTotales writes, so MakeTotales must run first.
Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes the sale code from the current position of dtCodigo through TextBox1's binding, then
    ''' fills the form from the header row for that code.
    ''' </summary>
    Private Sub AsignarDataBinds()
        ' Bindings are cleared first because adding a second binding to the same control property
        ' throws an ArgumentException.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))
        ' An empty code means dtCodigo has no current row, so the method returns with every
        ' control still unbound.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        ' Val turns non-numeric text into 0.
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' The handler is called by hand with Nothing arguments so it runs on the branch that was
        ' just bound; it must accept a null sender and event args.
        TextBox17_Validated(Nothing, Nothing)


        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))


        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        ' This must follow the TextBox3 bindings because it reads TextBox3.Tag. The printer is
        ' chosen by the owning branch, the voucher type code and IpMaquina.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))


        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' MODALIDADPAGO lives only in RadioButton1.Tag. A value of 0 selects RadioButton1 and any
        ' other value, such as 1, selects RadioButton2.
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If


        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        ' These run after the currency code is bound into TextBox6 and before any amount box is
        ' bound.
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

        Label51.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODTICKET"))

        ' A CODTICKET above 0 shows the highest NUMTICKET stored for that code in VENTASBALANZA,
        ' for example "Ticket Nro: 15". A value of 0 hides the label.
        If Label51.Tag > 0 Then
            Label51.Text = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", Label51.Tag, EmpCodigo)
            Label51.Text = "Ticket Nro: " + Label51.Text
            Label51.Visible = True
        Else
            Label51.Visible = False

        End If

        ' Removing the bindings keeps the loaded values as plain control text, so later edits no
        ' longer write back into dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount box is passed through its own TextoSQL formatting. TxtMoneda9 and
        ' TxtMoneda12 are not bound above, so they are reformatted with whatever they already
        ' hold.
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

        ' The related grids load only after the header, because the header sets the controls they
        ' may read.
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarEnvase()
        CargarDetalle(0)


    End Sub

    ''' <summary>
    ''' Runs the same sequence as AsignarDataBinds, but it reads the code from whatever TextBox1
    ''' already holds instead of binding it to dtCodigo. It has no empty-code exit, so blank text is
    ''' looked up as code 0.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox17_Validated(Nothing, Nothing)


        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))


        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))


        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If


        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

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

        Label51.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODTICKET"))

        If Label51.Tag > 0 Then
            Label51.Text = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", Label51.Tag, EmpCodigo)
            Label51.Text = "Ticket Nro: " + Label51.Text
            Label51.Visible = True
        Else
            Label51.Visible = False

        End If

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
        CargarEnvase()
        CargarDetalle(0)


    End Sub

    ''' <summary>
    ''' Adds up the sale lines into the totals boxes, splits the discount between taxed and exempt
    ''' lines, and stores invariant-format copies of IVA and the net taxed base in the Tag
    ''' properties.
    ''' </summary>
    Private Sub MakeTotales()
        ' ivaresul is fixed at 1 here, so the gravada amounts are treated as already including
        ' IVA.
        Dim ivaresul As Integer = 1


        Dim ValorLoad As Decimal

        Dim totldesc As Decimal
        Dim texentas As Decimal
        Dim tgravadas As Decimal

        Dim iva05 As Decimal
        Dim iva As Decimal

        Dim sumagravada As Decimal

        Dim valesstr As String
        Dim newvalstr As String
        ' These class fields are reset on every call and are then rebuilt from the lines.
        descuentogra = 0
        descuentoexe = 0

        Dim totalcantidadbruta As Decimal

        ' Example with two lines. The first has Exenta 100, Iva 0 and Descuento 5. The second has
        ' Gravada 220, Iva 20 and Descuento 10. This gives texentas 100, tgravadas 220, iva 20,
        ' descuentoexe 5, descuentogra 10 and totldesc 15.
        For i As Integer = 1 To detVentas.Rows.Count
            ValorLoad = detVentas.Rows(i - 1)("Exenta")
            texentas = texentas + ValorLoad
            ValorLoad = detVentas.Rows(i - 1)("Gravada")
            tgravadas = tgravadas + ValorLoad
            ValorLoad = detVentas.Rows(i - 1)("Iva")
            iva = iva + ValorLoad
            If detVentas.Rows(i - 1)("Iva") > 0 Then
                descuentogra = descuentogra + CDec(detVentas.Rows(i - 1)("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(detVentas.Rows(i - 1)("Descuento"))
            End If
            ValorLoad = detVentas.Rows(i - 1)("Descuento")
            totldesc = totldesc + ValorLoad

            ValorLoad = detVentas.Rows(i - 1)("cantidadBruta")
            totalcantidadbruta = totalcantidadbruta + ValorLoad
            ValorLoad = 0
        Next
        ' Containers with ControlarPeso = 0 have their weight taken off the gross quantity. For
        ' example, Cantidad 3 with Peso 0.5 removes 1.5.
        For i As Integer = 0 To dtEnvase.Rows.Count - 1
            If CInt(dtEnvase.Rows(i)("ControlarPeso")) = 0 Then
                totalcantidadbruta = totalcantidadbruta - (CDec(dtEnvase.Rows(i)("Cantidad")) * CDec(dtEnvase.Rows(i)("Peso")))
            End If

        Next


        TxtMoneda10.TextoSQL(totldesc)
        ' TxtMoneda9 gets the gross amount before discount, 320 in the example.
        TxtMoneda9.TextoSQL(tgravadas + texentas)
        TxtMoneda7.TextoSQL(texentas)
        TxtMoneda8.TextoSQL(tgravadas)




        iva = Math.Round(iva, canDecimales)

        If ivaresul = 0 Then
            TxtMoneda11.Text = iva
            iva05 = iva
        Else
            TxtMoneda11.Text = iva
            iva05 = iva
        End If


        TxtMoneda11.TextoSQL(iva05)
        ' Converting the Decimal to a string follows the current culture. With a comma decimal
        ' separator, 1234.5 becomes "1234,5" and then "1234.5", so Tag holds a dot-decimal string.
        ' This relies on the culture using a comma as the decimal mark.
        valesstr = iva
        valesstr = valesstr.Replace(".", "")
        valesstr = valesstr.Replace(",", ".")
        TxtMoneda11.Tag = valesstr

        If ivaresul = 1 Then
            ' With IVA included in the gravada amounts, the taxed base is 220 - 20 = 200. That
            ' base goes only into TxtMoneda8.Tag, while the box's text keeps 220.
            sumagravada = tgravadas - iva
        Else
            sumagravada = tgravadas
        End If
        sumagravada = Math.Round(sumagravada, canDecimales)
        newvalstr = sumagravada
        newvalstr = newvalstr.Replace(".", "")
        newvalstr = newvalstr.Replace(",", ".")
        TxtMoneda8.Tag = newvalstr

        TxtMoneda34.TextoSQL(totalcantidadbruta)

        ' The net total does not add IVA again, because it is already inside the gravada amounts:
        ' 100 + 220 - 15 = 305.
        TxtMoneda12.TextoSQL((texentas + tgravadas) - totldesc)

        ' The balance is recalculated only while the save button is enabled, not while an existing
        ' sale is being viewed.
        If cmdGrabar.Enabled Then
            CalcularSaldo()
        End If
    End Sub

    ''' <summary>
    ''' Sums the Importe column of detCobranza into TxtMoneda14 and compares it with the sale total
    ''' in TxtMoneda12. A mismatch shows a message and moves focus to NumericUpDown1, but nothing is
    ''' blocked.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim suma As Decimal

        For i As Integer = 1 To detCobranza.Rows.Count
            Dim importe As Decimal = detCobranza.Rows(i - 1)("Importe")
            suma = suma + importe
        Next

        TxtMoneda14.Text = suma
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        ' Both values are read back from formatted text, so the comparison uses the rounded,
        ' displayed amounts and depends on the current culture parsing them.
        Dim s As Decimal = TxtMoneda14.Text
        Dim t As Decimal = TxtMoneda12.Text
        If s <> t Then
            Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Computes the same sum but formats it with TextoText and does not compare it with the sale
    ''' total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim suma As Decimal

        For i As Integer = 1 To detCobranza.Rows.Count
            suma = suma + detCobranza.Rows(i - 1)("Importe")
        Next

        TxtMoneda14.Text = suma
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
End Class
End Namespace
