' Fills the Expedicion form from a stored dispatch record and recomputes its totals from the
' detail lines. AsignarDataBinds and AsignarDataBindsBuscar load the header into dtDescripcion
' using the code in TextBox1 and bind each control to a column. They then resolve the printer, the
' linked sale and the voucher checkboxes, and call CargarDetalle. MakeTotales reads detExpedicion
' and writes the sums into the TxtMoneda boxes and their Tag strings. Both loaders share
' dtDescripcion, nomImpresora and CheckBox2.Tag with the rest of the form, and their printer
' lookup depends on Tag values set by bindings earlier in the same method.
Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form

#Region "Declaracion de Variable"
#End Region

    ''' <summary>
    ''' Loads the header of the dispatch selected in dtCodigo. TextBox1 is bound to CODExpedicion
    ''' first, so its text supplies the code used by every later lookup.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()



        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODExpedicion"))
        ' With no code there is nothing to query, so the method stops before any other control
        ' gets a binding.
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        ' Val reads the trimmed text as a number, and text that does not start with digits gives
        ' 0.
        dtDescripcion = sentExpedicion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTRICKET"))


        ' Must stay after the CODSUCURSAL and CODCOMPROBANTE bindings, because the filter is built
        ' from TextBox17.Tag and TextBox3.Tag, which those bindings have just filled, together
        ' with this machine's IP.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)


        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMExpedicion"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAExpedicion"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' MODALIDADPAGO arrives through the Tag. A value of 0, or an empty Tag (Val gives 0),
        ' selects RadioButton1, and any other number, such as 1, selects RadioButton2.
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If


        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label100.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTURNO"))

        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        ' Called again once every column has been read into the controls, so the TextoSQL calls
        ' below work from the text the controls now show.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each box is handed its own displayed text, including TxtMoneda9 and TxtMoneda12, which
        ' get no column binding in this method.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        CargarDetalle()
        ' The tag receives the CODVENTA of a sale linked to this dispatch in VENTASExpedicion. A
        ' value above 0 checks the box and shows that sale's NUMVENTA, for example "Venta Nº 15".
        ' Otherwise the box is unchecked and reads just "Venta".
        CheckBox2.Tag = funcion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTASExpedicion", "CODExpedicion", TextBox1.Text)
        If CheckBox2.Tag > 0 Then
            CheckBox2.Checked = True
            CheckBox2.Text = "Venta Nº " & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", CheckBox2.Tag, EmpCodigo)
        Else
            CheckBox2.Checked = False
            CheckBox2.Text = "Venta"
        End If

        ' Takes the last row of dtDescripcion, so the table must hold at least one row; with none,
        ' index -1 raises an exception.
        Dim dr As DataRow = dtDescripcion.Rows(dtDescripcion.Rows.Count - 1)

        ' TIPOVALE 2 clears both voucher boxes, 0 checks CheckBox3 and 1 checks CheckBox4. The
        ' values 0 and 1 do not uncheck the other box, and any other value leaves both boxes as
        ' they were.
        If dr("TIPOVALE") = 2 Then
            CheckBox3.Checked = False
            CheckBox4.Checked = False
        ElseIf dr("TIPOVALE") = 0 Then
            CheckBox3.Checked = True
        ElseIf dr("TIPOVALE") = 1 Then
            CheckBox4.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Repeats the loading done by AsignarDataBinds for a code already present in TextBox1. It does
    ''' not rebind TextBox1 to dtCodigo and has no early exit on an empty code, so an empty box
    ''' queries code 0.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Empties the table the field currently points to before the field is replaced by the
        ' fresh query result.
        dtDescripcion.Rows.Clear()

        dtDescripcion = sentExpedicion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTRICKET"))


        ' As in AsignarDataBinds, this depends on the branch and voucher Tags bound just above.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)


        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMExpedicion"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAExpedicion"))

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
        Label100.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTURNO"))

        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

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
        CargarDetalle()
        CheckBox2.Tag = funcion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTASExpedicion", "CODExpedicion", TextBox1.Text)
        If CheckBox2.Tag > 0 Then
            CheckBox2.Checked = True
            CheckBox2.Text = "Venta Nº " & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", CheckBox2.Tag, EmpCodigo)
        Else
            CheckBox2.Checked = False
            CheckBox2.Text = "Venta"
        End If

        ' Same last-row rule as AsignarDataBinds: an empty result table raises an exception here.
        Dim dr As DataRow = dtDescripcion.Rows(dtDescripcion.Rows.Count - 1)

        If dr("TIPOVALE") = 2 Then
            CheckBox3.Checked = False
            CheckBox4.Checked = False
        ElseIf dr("TIPOVALE") = 0 Then
            CheckBox3.Checked = True
        ElseIf dr("TIPOVALE") = 1 Then
            CheckBox4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the form totals from detExpedicion. Each row adds its Exenta, Gravada, Iva,
    ''' Descuento and cantidad to running sums. Its Descuento is also routed to descuentogra when
    ''' the row carries IVA and to descuentoexe otherwise.
    ''' </summary>
    Private Sub MakeTotales()

        Dim unidad, tot, sumaunidades As Decimal
        Dim montoiva, totalpreciolista As Decimal
        Dim idmoneda As Integer
        idmoneda = 1
        ' These shared fields are zeroed here so that repeated calls do not add onto the previous
        ' run.
        descuentogra = 0
        descuentoexe = 0
        sumapreciolista = 0
        sumapreciobruto = 0
        Dim totalimporteexe, totalimportegra As Decimal
        Dim totaliva As Decimal
        ' Runs once per detail row. An empty table skips the loop, and every total written below
        ' is then 0.
        For i = 1 To detExpedicion.Rows.Count
            unidad = detExpedicion.Rows(i - 1)("Exenta")
            totalimporteexe = totalimporteexe + unidad

            unidad = detExpedicion.Rows(i - 1)("Gravada")
            totalimportegra = totalimportegra + unidad

            unidad = detExpedicion.Rows(i - 1)("Iva")
            totaliva = totaliva + unidad
            ' Example: a row with Iva 10 and Descuento 5 adds 5 to descuentogra, while a row with
            ' Iva 0 and Descuento 5 adds it to descuentoexe.
            If detExpedicion.Rows(i - 1)("Iva") > 0 Then
                descuentogra = descuentogra + CDec(detExpedicion.Rows(i - 1)("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(detExpedicion.Rows(i - 1)("Descuento"))
            End If

            unidad = detExpedicion.Rows(i - 1)("Descuento")

            tot = tot + unidad
            unidad = detExpedicion.Rows(i - 1)("cantidad")

            sumaunidades = sumaunidades + unidad
            unidad = 0

            Dim cio As Decimal

            ' Looks up the discount set for this client and product, using TextBox2.Tag as the
            ' client code and extending the company filter with the product code.
            cio = funcion.TraeImporte("IMPORTEDESCUENTO", "DESCUENTOCLIENTEPRODUCTO", "CODCLIENTE", TextBox2.Tag, EmpCodigo & " AND CODPRODUCTO = " & detExpedicion.Rows(i - 1)("codproducto") & " ")
            ' Only rows that have such a discount feed the list and gross sums. For example,
            ' cantidad 2, Precioventalista 100 and Precioventabruto 90 add 200 and 180.
            If cio > 0 Then

                sumapreciolista = sumapreciolista + (CDec(detExpedicion.Rows(i - 1)("Cantidad")) * CDec(detExpedicion.Rows(i - 1)("Precioventalista")))
                sumapreciobruto = sumapreciobruto + (CDec(detExpedicion.Rows(i - 1)("Cantidad")) * CDec(detExpedicion.Rows(i - 1)("Precioventabruto")))

            End If
        Next

        ' TxtMoneda10 gets the summed discounts, TxtMoneda9 the exempt plus taxed amount, and
        ' TxtMoneda7 and TxtMoneda8 each part on its own.
        TxtMoneda10.TextoSQL(tot)
        TxtMoneda9.TextoSQL(totalimporteexe + totalimportegra)
        TxtMoneda7.TextoSQL(totalimporteexe)
        TxtMoneda8.TextoSQL(totalimportegra)

        Dim decii As Decimal

        ' IVA is rounded to canDecimales before it is shown and turned into a Tag string.
        totaliva = Math.Round(totaliva, canDecimales)

        If idmoneda = 0 Then
            TxtMoneda11.Text = CStr(totaliva)
            montoiva = totaliva
        Else


            TxtMoneda11.Text = CStr(totaliva)
            montoiva = totaliva
        End If


        TxtMoneda11.TextoSQL(montoiva)

        Dim cadenaiva As String
        ' Builds a dot-decimal string from the culture-formatted text by removing dots and turning
        ' the comma into a dot. Under a comma-decimal culture, "1234,5" becomes "1234.5".
        cadenaiva = CStr(totaliva)
        cadenaiva = cadenaiva.Replace(".", "")
        cadenaiva = cadenaiva.Replace(",", ".")
        TxtMoneda11.Tag = cadenaiva

        ' idmoneda is set to 1 at the top, so the taxed total is taken net of IVA. Gravada 110
        ' with IVA 10 gives 100, which is stored in TxtMoneda8.Tag as "100".
        If idmoneda = 1 Then
            decii = totalimportegra - totaliva
        Else
            decii = totalimportegra
        End If
        decii = Math.Round(decii, canDecimales)


        Dim cadena As String
        cadena = CStr(decii)

        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        TxtMoneda8.Tag = cadena

        Dim cadenadescuento As String

        ' The discount box's Tag holds list value minus gross value over the rows that have a
        ' client discount, e.g. 200 - 180 = 20, converted the same way as the IVA string.
        totalpreciolista = sumapreciolista - sumapreciobruto
        cadenadescuento = CStr(totalpreciolista)
        cadenadescuento = cadenadescuento.Replace(".", "")
        cadenadescuento = cadenadescuento.Replace(",", ".")

        TxtMoneda10.Tag = cadenadescuento

        ' The net total is exempt plus taxed minus all row discounts, so Exenta 50, Gravada 110
        ' and discounts of 5 give 155.
        TxtMoneda12.TextoSQL((totalimporteexe + totalimportegra) - tot)
    End Sub
End Class
End Namespace
