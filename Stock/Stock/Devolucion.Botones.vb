' Loads a stored sales return into the form, recomputes its totals from the detail lines, suggests
' a product price and handles the toolbar buttons and keyboard entry for header fields. The header
' record is fetched through sentDevolucion into dtDescripcion and copied into the controls by
' temporary data bindings, which are removed again so the values stay behind for editing.
' MakeTotales reads the detDevolucion rows and writes the sums into the amount boxes, leaving the
' discount split in the descuentogra and descuentoexe fields. SugerirPrecio works through
' detPrecio and leaves its result in txtPrecio and RetornarPrioridad. The key handlers chain focus
' through TextBox11, TextBox3, TextBox4, Fecha1 and TextBox2, and they open lookups on '*'.
Imports System.Data.OleDb

Namespace Stock
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the return whose code is in the current row of dtCodigo. Both binding sets are cleared
    ''' first, because adding a second binding for the same property of a control throws.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' The code comes through this binding, so whichever dtCodigo row is current picks the
        ' record. An empty code means there is nothing to show, and the method stops before
        ' touching dtDescripcion.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODDEVOLUCION"))

        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        dtDescripcion.Rows.Clear()

        ' Val turns the trimmed code into a number, and the returned table replaces dtDescripcion.
        ' The Rows.Clear above acted on the table that was there before.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        ' Runs after TextBox6 has received the currency number and code, and before the rate and
        ' amount boxes are bound.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTEVENTA"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTEVENTA"))
        Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTEVENTA"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        ' An ESTADO of empty or "0" leaves the banner blank. Any other value shows it as annulled.
        ' The red bold font is set only in the annulled branch, so once applied it stays after the
        ' text is cleared.
        If TextBox5.Text = "" Or TextBox5.Text = "0" Then
            Label7.Text = ""
        Else
            Label7.Text = "DEVOLUCION DE VENTA ANULADA"
            Label7.ForeColor = Color.Red
            Label7.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        End If
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

        ' Removing the bindings leaves each control with the value it last received, so the header
        ' stays on screen but is no longer tied to dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box is fed its own current text through TextoSQL. txtMoneda9 and txtMoneda17
        ' are not bound above, so they get back whatever text they already held.
        txtMoneda1.TextoSQL(txtMoneda1.Text)

        txtMoneda2.TextoSQL(txtMoneda2.Text)

        txtMoneda7.TextoSQL(txtMoneda7.Text)
        txtMoneda8.TextoSQL(txtMoneda8.Text)
        txtMoneda9.TextoSQL(txtMoneda9.Text)
        txtMoneda10.TextoSQL(txtMoneda10.Text)
        txtMoneda11.TextoSQL(txtMoneda11.Text)
        txtMoneda12.TextoSQL(txtMoneda12.Text)

        txtMoneda17.TextoSQL(txtMoneda17.Text)

        ' The detail lines are loaded only after every header value has been set and unbound.
        CargarDetalle(0)
    End Sub

    ''' <summary>
    ''' Does the same work as AsignarDataBinds, but TextBox1 is not rebound to dtCodigo. The code
    ''' already in TextBox1 selects the record.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()

        ' The query runs before the empty check. With an empty TextBox1, Val yields 0, and the
        ' method then exits with no controls bound.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTEVENTA"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTEVENTA"))
        Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTEVENTA"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        If TextBox5.Text = "" Or TextBox5.Text = "0" Then
            Label7.Text = ""
        Else
            Label7.Text = "DEVOLUCION DE VENTA ANULADA"
            Label7.ForeColor = Color.Red
            Label7.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        End If
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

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

        CargarDetalle(0)
    End Sub

    ''' <summary>
    ''' Rebuilds the footer totals from every row of detDevolucion. It writes the sums into the
    ''' amount boxes and stores a dot-decimal copy of the tax and net taxed base in the Tag
    ''' properties.
    ''' </summary>
    Private Sub MakeTotales()
        Dim cVivaIncluido = 1
        Dim gravada1 As Decimal
        Dim gravada As Decimal
        Dim base5 As Decimal
        Dim base10 As Decimal
        Dim exenta As Decimal
        Dim totaliva10 As Decimal
        Dim iva As Decimal
        Dim actas10 As Decimal

        Dim si_iva_incluido As Decimal
        Dim numerotasa, de1 As Integer
        Dim st1 As String

        Dim subDesc As Decimal
        Dim rowsval As Decimal
        Dim subCant As Decimal

        descuentogra = 0
        descuentoexe = 0
        ' descuentogra and descuentoexe are form fields, reset here so that repeated calls do not
        ' add up. Their values stay available after the method ends.
        Dim totalDet As Integer = detDevolucion.Rows.Count
        Dim maxtasa As Boolean
        Dim valor_pesimo As String

        Dim rowsdet As DataRow()

        ' Example with two rows: Exenta 0 and 200, Gravada 1100 and 0, Iva 100 and 0, Descuento 50
        ' and 20. This gives exenta 200, gravada 1100, totaliva10 100, descuentogra 50,
        ' descuentoexe 20 and subDesc 70.
        For de1 = 1 To totalDet
            rowsval = CDec(detDevolucion.Rows(de1 - 1).Item("Exenta"))
            exenta = exenta + rowsval

            rowsval = CDec(detDevolucion.Rows(de1 - 1).Item("Gravada"))
            gravada = gravada + rowsval

            rowsval = CDec(detDevolucion.Rows(de1 - 1).Item("Iva"))
            totaliva10 = totaliva10 + rowsval

            ' A row's discount counts as taxed only when its Iva is above zero. Rows with zero tax
            ' put their discount into descuentoexe.
            If (detDevolucion.Rows(de1 - 1).Item("Iva")) > 0 Then
                descuentogra = descuentogra + CDec(detDevolucion.Rows(de1 - 1).Item("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(detDevolucion.Rows(de1 - 1).Item("Descuento"))
            End If
            rowsval = CDec(detDevolucion.Rows(de1 - 1).Item("Descuento"))
            subDesc = subDesc + rowsval

            rowsval = CDec(detDevolucion.Rows(de1 - 1).Item("cantidad"))
            subCant = subCant + rowsval

            rowsval = 0
        Next de1

        ' txtMoneda10 gets all discounts and txtMoneda7 and txtMoneda8 get the two bases.
        ' txtMoneda9 gets their sum, which is 1300 for the example rows.
        txtMoneda10.TextoSQL(subDesc)
        txtMoneda9.TextoSQL(exenta + gravada)
        txtMoneda7.TextoSQL(exenta)
        txtMoneda8.TextoSQL(gravada)

        ' The tax is rounded to Candecimales places before it is shown or used to derive the net
        ' base.
        totaliva10 = Math.Round(CDec(totaliva10), Candecimales)

        If cVivaIncluido = 0 Then
            TxtMoneda11.Text = totaliva10
            iva = totaliva10
        Else
            TxtMoneda11.Text = totaliva10
            iva = totaliva10
        End If
        TxtMoneda11.TextoSQL(iva)
        ' Converting totaliva10 to text follows the current culture. Dots are stripped first and
        ' commas then become dots, so "1.234,5" turns into "1234.5". Doing it the other way round
        ' would delete the new decimal point.
        valor_pesimo = totaliva10
        valor_pesimo = valor_pesimo.Replace(".", "")
        valor_pesimo = valor_pesimo.Replace(",", ".")
        txtMoneda11.Tag = valor_pesimo
        ' cVivaIncluido is fixed at 1, so taxed amounts include tax. The net base is gravada minus
        ' tax plus the taxed discounts; e.g. 1100 − 100 + 50 = 1050.
        If cVivaIncluido = 1 Then
            gravada1 = gravada - totaliva10
        Else
            gravada1 = gravada
        End If
        gravada1 = gravada1 + descuentogra
        gravada1 = Math.Round(CDec(gravada1), Candecimales)
        ' The net taxed base goes through the same text conversion before it is stored in
        ' txtMoneda8.Tag.
        st1 = gravada1
        st1 = st1.Replace(".", "")
        st1 = st1.Replace(",", ".")
        txtMoneda8.Tag = st1
        ' The grand total is exenta plus gravada, the same value as txtMoneda9. The tax and
        ' discounts are not subtracted from it here.
        TxtMoneda12.TextoSQL(exenta + gravada)
    End Sub

    ''' <summary>
    ''' Picks a sale price for the product from its price rows for EmpCodigo and the branch. The
    ''' price is written to txtPrecio, and RetornarPrioridad is set to the CODPRIORIDAD of the row
    ''' chosen, or 0 when there are no rows.
    ''' </summary>
    Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        Dim CountPrecio As Integer
        Dim LimitePre As Integer
        Dim VarPrecio As Boolean
        Dim DsPrecio As DataSet

        Dim pagP As System.Windows.Forms.TabPage
        DsPrecio = sentVentas.Producto_Precio(CodProducto, EmpCodigo, CodSucursal)
        detPrecio = DsPrecio.Tables("Table")
        RetornarPrioridad = 0

        ' With no price rows the inner loop never runs, so the result is 0. When rows exist, pass
        ' 7 always assigns a price, so txtPrecio never keeps a stale value.
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If

        LimitePre = 1
        ' Passes 1 to 6 try ever looser matches on the list in tipoLista. Pass 1 needs the same
        ' currency as TextBox6.Tag and the same priority. Pass 2 needs the priority only. Pass 3
        ' needs the currency only. Passes 4 and 5 need the currencies in TextBox15.Tag and
        ' TextBox16.Tag, and pass 6 needs the list alone.
        Do While LimitePre <= 7 'Pasamos por los 7 casos
            For CountPrecio = 0 To detPrecio.Rows.Count - 1
                ' Both helpers run with each row's currency before that row is tested, so
                ' txtMoneda24 and any other state they set follow the row being examined.
                DecimalPrecio(detPrecio.Rows(CountPrecio).Item("CODMONEDA"))
                CotizacionMonedaPrecio(detPrecio.Rows(CountPrecio).Item("CODMONEDA"))
                RetornarPrioridad = 0

                Select Case LimitePre
                    Case 1
                        If detPrecio.Rows(CountPrecio).Item("CODLISTA") = tipoLista And detPrecio.Rows(CountPrecio).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(CountPrecio).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD")

                            ' Setting 7 and leaving the For lets the increment below raise
                            ' LimitePre to 8, which ends the Do loop on the first match.
                            LimitePre = 7
                            Exit For
                        End If

                    Case 2
                        If detPrecio.Rows(CountPrecio).Item("CODLISTA") = tipoLista And detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD") = CodPrioridad Then
                            ' A price from another currency is scaled by txtMoneda24 and divided
                            ' by txtMoneda1, for example 10 × 7000 ÷ 1 = 70000, then rounded to
                            ' Candecimales places. A zero in txtMoneda1 would make this division
                            ' fail.
                            txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(CountPrecio).Item("PRECIOVENTA")) * CDec(txtMoneda24.Text) / CDec(txtMoneda1.Text), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD")

                            LimitePre = 7
                            Exit For
                        End If

                    Case 3
                        If detPrecio.Rows(CountPrecio).Item("CODLISTA") = tipoLista And detPrecio.Rows(CountPrecio).Item("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(CountPrecio).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD")

                            LimitePre = 7
                            Exit For
                        End If

                    Case 4
                        If detPrecio.Rows(CountPrecio).Item("CODLISTA") = tipoLista And detPrecio.Rows(CountPrecio).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(CountPrecio).Item("PRECIOVENTA")) * CDec(txtMoneda24.Text) / CDec(txtMoneda1.Text), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD")

                            LimitePre = 7
                            Exit For
                        End If

                    Case 5
                        If detPrecio.Rows(CountPrecio).Item("CODLISTA") = tipoLista And detPrecio.Rows(CountPrecio).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(CountPrecio).Item("PRECIOVENTA")) * CDec(txtMoneda24.Text) / CDec(txtMoneda1.Text), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD")

                            LimitePre = 7
                            Exit For
                        End If

                    Case 6
                        If detPrecio.Rows(CountPrecio).Item("CODLISTA") = tipoLista Then
                            txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(CountPrecio).Item("PRECIOVENTA")) * CDec(txtMoneda24.Text) / CDec(txtMoneda1.Text), Candecimales))
                            RetornarPrioridad = detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD")

                            LimitePre = 7
                            Exit For
                        End If

                    ' Pass 7 has no exit and overwrites the price for every row, so the last row
                    ' in detPrecio wins, converted the same way.
                    Case Else
                        txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(CountPrecio).Item("PRECIOVENTA")) * CDec(txtMoneda24.Text) / CDec(txtMoneda1.Text), Candecimales))
                        RetornarPrioridad = detPrecio.Rows(CountPrecio).Item("CODPRIORIDAD")
                End Select
            Next

            LimitePre = LimitePre + 1 'Aumentamos a los casos
        Loop

        ' The result is read back from the control's text, so it reflects whatever TextoSQL left
        ' in txtPrecio.
        Return txtPrecio.Text

    End Function

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EliminarDetalle()
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Any character not found in StringCadena becomes 0 and is swallowed at the end. Enter and
        ' '*' therefore act only if StringCadena contains them.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        End If
        If Keyascii = 13 Then
            TextBox3.Focus()
        End If
        ' '*' opens the branch lookup. A Campo_clave_tablas of "0" is treated as no selection and
        ' keeps the current values, and the '*' itself is never typed.
        If Keyascii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", " NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                ' The branch code is stored in Tag as a number through Val, while TextBox3 below
                ' keeps the lookup key as a string.
                TextBox11.Tag = Val(Campo_clave_tablas)
                TextBox11.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' No character filter here. Every key other than Enter and '*' reaches the box, and the
        ' check for 0 only catches a NUL character.
        If Keyascii = 13 Then
            TextBox4.Focus()
        End If
        If Keyascii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves focus from the date to the client field, which ends the sequence branch,
        ' voucher type, number, date and client.
        If Keyascii = 13 Then
            TextBox2.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            Fecha1.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
