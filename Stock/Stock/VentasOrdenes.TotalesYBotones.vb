' Loads a saved sale into the form, rebuilds invoice and installment totals from the line and
' payment tables, suggests a product price from a ranked price list, opens a quick client-entry
' dialog and routes the toolbar buttons to the form's record operations. AsignarDataBindsBuscar
' copies one header row into the controls and then loads the payment, quote and line data.
' MakeTotales turns the detVentas rows into the totals controls and their Tag values.
' MakeTotalesCobranza checks the installment sum in TxtMoneda14 against the invoice total that
' MakeTotales leaves in TxtMoneda12. State moves through control Text and Tag values and form
' tables such as detVentas, detCobranza and detPrecio, so totals must be computed before the
' payment panel compares them.
Imports System.Drawing.Printing
Imports CD = CrystalDecisions.Shared
Imports CR = CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports SC = System.Collections.Generic.List(Of System.Data.SqlClient.SqlParameter)

Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

#Region "Procedimientos "

    ''' <summary>
    ''' The header row is fetched by the number typed in TextBox1, not by parametro_busqueda. Each
    ''' binding only copies the fetched row's column into a control. The bindings are removed again
    ''' further down, and the copied values stay in the controls as plain text.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentVentas.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))


        ' This must come after TextBox17 and TextBox3 receive their Tag bindings. The lookup reads
        ' IMPRESORA from DETPC filtered by the loaded branch code, the voucher-type code and this
        ' machine's IP.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                                                      Principal.IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        ' MODALIDADPAGO travels through the radio button's Tag. A value of 0 selects RadioButton1,
        ' and any other value selects RadioButton2.
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        ' The decimal settings are applied after CODMONEDA is in TextBox6.Tag and before the
        ' amount fields are filled, so the amounts that follow use the settings of the loaded
        ' currency.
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

        ' Dropping the bindings here keeps later edits and MakeTotales writes from flowing back
        ' into dtDescripcion. The controls keep the loaded values.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount is passed back through TextoSQL so that its text is formatted the same way
        ' as values written by MakeTotales.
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
    ''' Adds up the detVentas rows into exempt, taxed, VAT and discount totals and writes them to
    ''' the TxtMoneda controls. It also stores culture-converted net figures in their Tag
    ''' properties. Example: row A has Gravada 110, Iva 10, Descuento 5, and row B has Exenta 50,
    ''' Iva 0, Descuento 2. This gives descuentogra 5, descuentoexe 2, subtotal 160, total 153 and a
    ''' TxtMoneda8.Tag of 100.
    ''' </summary>
    Private Sub MakeTotales()
        Dim y As Decimal
        Dim a2 As Integer
        Dim m As Decimal

        Dim dato As Decimal
        Dim descuento As Decimal
        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim iva As Decimal

        ' Si is fixed at 1, so the branches below that test it always take the Si = 1 path.
        Dim Si As Integer = 1
        descuentogra = 0
        descuentoexe = 0
        sumapreciolista = 0
        sumapreciobruto = 0
        Dim impdescuento As Decimal
        For a2 = 1 To detVentas.Rows.Count
            dato = detVentas.Rows(a2 - 1).Item("Exenta")
            exenta = exenta + dato

            dato = detVentas.Rows(a2 - 1).Item("Gravada")
            gravada = gravada + dato

            dato = detVentas.Rows(a2 - 1).Item("Iva")
            iva = iva + dato

            ' A line's discount is counted as a discount on taxed goods only when the line carries
            ' VAT. Otherwise it goes to the exempt discount.
            If detVentas.Rows(a2 - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + CDec(detVentas.Rows(a2 - 1).Item("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(detVentas.Rows(a2 - 1).Item("Descuento"))
            End If

            dato = detVentas.Rows(a2 - 1).Item("Descuento")
            descuento = descuento + dato

            dato = detVentas.Rows(a2 - 1).Item("cantidad")
            m = m + dato

            impdescuento = 0

            ' Looks up the client-specific discount for this product. Only products with such a
            ' discount add their list-price and gross-price amounts, and the gap between those
            ' sums becomes TxtMoneda10.Tag below.
            impdescuento = funcion.TraeImporte("IMPORTEDESCUENTO", "DESCUENTOCLIENTEPRODUCTO", "CODCLIENTE", TextBox2.Tag, CStr(EmpCodigo & _
                       " AND CODPRODUCTO = " & detVentas.Rows(a2 - 1).Item("codproducto") & " "))
            If impdescuento > 0 Then
                sumapreciolista = sumapreciolista + ((CDec(detVentas.Rows(a2 - 1).Item("Cantidad")) * CDec(detVentas.Rows(a2 - 1).Item("Precioventalista"))))
                sumapreciobruto = sumapreciobruto + ((CDec(detVentas.Rows(a2 - 1).Item("Cantidad")) * CDec(detVentas.Rows(a2 - 1).Item("Precioventabruto"))))
            End If
        Next a2

        TxtMoneda10.TextoSQL(descuento)
        TxtMoneda9.TextoSQL(exenta + gravada)
        TxtMoneda7.TextoSQL(exenta)
        TxtMoneda8.TextoSQL(gravada)
        iva = Math.Round(iva, canDecimales)

        If Si = 0 Then
            TxtMoneda11.Text = iva
            m = iva
        Else
            TxtMoneda11.Text = iva
            m = iva
        End If

        Dim ivatotal As String
        TxtMoneda11.TextoSQL(m)

        ivatotal = iva
        ' Converts the culture-formatted decimal text to point-decimal form by removing "." and
        ' turning "," into ".". For example, "1234,5" becomes "1234.5".
        ivatotal = ivatotal.Replace(".", "")
        ivatotal = ivatotal.Replace(",", ".")
        TxtMoneda11.Tag = ivatotal

        If Si = 1 Then
            ' The Gravada amounts include VAT, so the net taxed base stored in TxtMoneda8.Tag is
            ' gravada minus the rounded VAT.
            y = gravada - iva
        Else
            y = gravada
        End If


        y = Math.Round(y, canDecimales)
        Dim ss2 As String
        ss2 = y
        ss2 = ss2.Replace(".", "")
        ss2 = ss2.Replace(",", ".")
        TxtMoneda8.Tag = ss2

        Dim dosi As Decimal = sumapreciolista - sumapreciobruto
        Dim ss As String
        ss = dosi
        ss = ss.Replace(".", "")
        ss = ss.Replace(",", ".")
        TxtMoneda10.Tag = ss
        ' The invoice total is the subtotal minus all line discounts. MakeTotalesCobranza and
        ' btAceptar compare installment sums against this value.
        TxtMoneda12.TextoSQL(exenta + gravada - descuento)
    End Sub

    ''' <summary>
    ''' Adds up the Importe column of detCobranza into TxtMoneda14. If the sum differs from the
    ''' invoice total in TxtMoneda12, it warns and moves focus to NumericUpDown1. It does not block
    ''' anything itself.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim x As Integer
        Dim ImporteCuota As Decimal
        Dim TotalCouta As Decimal
        Dim totalfact1 As Decimal
        Dim totalfact2 As Decimal
        For x = 1 To detCobranza.Rows.Count
            ImporteCuota = detCobranza.Rows(x - 1).Item("Importe")
            TotalCouta = TotalCouta + ImporteCuota
        Next x
        TxtMoneda14.Text = TotalCouta
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        totalfact1 = CDec(TxtMoneda14.Text)
        totalfact2 = CDec(TxtMoneda12.Text)
        If totalfact1 <> totalfact2 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Computes the same installment sum as MakeTotalesCobranza but formats it with TextoText and
    ''' skips the comparison with the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim x As Integer
        Dim TotalCouta As Decimal
        For x = 1 To detCobranza.Rows.Count
            TotalCouta = TotalCouta + detCobranza.Rows(x - 1).Item("Importe")
        Next x
        TxtMoneda14.Text = TotalCouta
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

#End Region

#Region "Funciones"

    ''' <summary>
    ''' Picks a price for the product by trying seven matching rules in order over the branch's
    ''' price rows, from most specific to least. tieneLista reports whether any price row exists.
    ''' The chosen price is left in txtPrecio and returned from there, and RetornarPrioridad
    ''' receives the priority code of the matched row.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long, ByRef tieneLista As Integer) As Decimal

        detPrecio = sentVentas.ProductoPrecio(CodProducto, EmpCodigo, CodSucursal)
        RetornarPrioridad = 0
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
            tieneLista = 0
        Else
            tieneLista = 1
        End If
        Dim prioridad As Integer = 1
        Dim x As Integer
        ' A match sets prioridad to 7, and the increment at the end of the pass makes it 8, which
        ' ends the loop. With no price rows, all seven passes do nothing and the price stays 0.
        While prioridad <= 7
            For x = 0 To detPrecio.Rows.Count - 1
                ' Decimal places and exchange rate are set from each row's own currency before
                ' that row is compared. Converted prices then use TxtMoneda24 as that currency's
                ' rate and TxtMoneda1 as the sale's rate.
                DecimalPrecio(CLng(detPrecio.Rows(x).Item("CODMONEDA")))
                CotizacionMonedaPrecio(CLng(detPrecio.Rows(x).Item("CODMONEDA")))
                RetornarPrioridad = 0
                Select Case prioridad
                    Case 1
                        If detPrecio.Rows(x).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(x).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(x).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(x).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(x).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(x).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(x).Item("CODPRIORIDAD") = CodPrioridad Then
                            ' Conversion example: a row price of 10 with TxtMoneda24 at 7000 and
                            ' TxtMoneda1 at 1 gives 70000, rounded to canDecimales.
                            txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(x).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(x).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(x).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(x).Item("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(x).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(x).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(x).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(x).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(x).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(x).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(x).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(x).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(x).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(x).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    Case 6
                        If detPrecio.Rows(x).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                            txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(x).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(x).Item("CODPRIORIDAD")
                            prioridad = 7
                            Exit For
                        End If
                    ' The last rule has no condition and no Exit For, so when it is reached every
                    ' row overwrites the price and the last row wins. This is how any non-empty
                    ' price list always yields a price.
                    Case 7
                        txtPrecio.TextoSQL(Math.Round((CDec(detPrecio.Rows(x).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text), canDecimales))
                        RetornarPrioridad = detPrecio.Rows(x).Item("CODPRIORIDAD")
                End Select
            Next x
            prioridad = prioridad + 1
        End While
        SugerirPrecio = CDec(txtPrecio.Text)
    End Function

#End Region

#Region "Clientes Rapido"

    ''' <summary>
    ''' Opens ClienteRapido pre-filled with the typed code and the current branch. On OK, the client
    ''' number and name are copied back. On any other result, the client fields are cleared.
    ''' </summary>
    Private Sub ClienteNuevo(Optional ByVal codigo As String = "")
        Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
        Dim nuevoCliente As New ClienteRapido
        nuevoCliente.codSucursal = TextBox17.Tag
        nuevoCliente.win = WinPopup1
        nuevoCliente.TextBox1.Text = codigo
        nuevoCliente.TextBox5.Text = codigo

        If nuevoCliente.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = nuevoCliente.TextBox1.Text
            Label19.Text = nuevoCliente.TextBox3.Text & " " & nuevoCliente.TextBox2.Text

        Else
            TextBox2.Tag = 0
            TextBox2.Text = ""
            Label19.Text = ""
        End If
        nuevoCliente.Dispose()
        Me.Enabled = True
        ' Runs the client field's validation as if the user had left TextBox2, so the new or
        ' cleared client goes through the same checks as a typed one.
        TextBox2_Validated(Nothing, Nothing)
        TextBox9.Focus()
    End Sub

#End Region

#Region "Botones"

    ''' <summary>
    ''' The toolbar handlers below only forward to the form's record operations. Printing asks for
    ''' confirmation first.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Me.Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Dim msg As Integer = MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Venta")
        If msg = MsgBoxResult.Yes Then
            Me.Imprimir()
        End If
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Me.Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Me.Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
    End Sub

    ''' <summary>
    ''' Puts the marker text "linea" into txtFocus and gives it focus. This sends the entry to
    ''' txtFocus instead of acting directly.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' A non-empty TextBox1 means a saved sale is shown, so the payment panel closes without
    ''' checks. For a new sale, installments must add up exactly to the invoice total before the
    ''' panel can close.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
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
                ' With no installments generated, the payment mode falls back to RadioButton1, the
                ' same selection a stored MODALIDADPAGO of 0 produces.
                RadioButton1.Checked = True
            End If
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Closing the payment panel with installments present asks whether to discard them. A yes
    ''' clears the payment data, resets the mode to RadioButton1 and sets EstadoDetalle2 to 0. A no
    ''' keeps the panel open on TextBox22.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        If detCobranza.Rows.Count > 0 Then
            Dim msg As Integer = MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Venta")
            If msg = MsgBoxResult.Yes Then
                TextBox22.Text = ""
                Panel1.Visible = False
                HabilitarPaneles()
                LimpiaFormaPago()
                Limpiardetallepago()
                RadioButton1.Checked = True
                EstadoDetalle2 = 0
            Else
                TextBox22.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
            Panel1.Visible = False
            HabilitarPaneles()
        End If
        TextBox9.Focus()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Me.Buscar()
    End Sub

#End Region

End Class
End Namespace
