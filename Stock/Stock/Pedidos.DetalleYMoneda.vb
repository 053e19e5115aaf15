' Removes a line from the order's detail grid, handles the promotional bonus lines tied to it, and
' prepares currency settings for the order. EliminarDetalle works on dtDetalle, the table behind
' dgDetalle. It drops the selected row and the bonus rows for that product. If the subcategory no
' longer qualifies for a promotion, it drops that subcategory's bonus rows and recomputes Exenta,
' Gravada and Iva on the remaining lines. It then renumbers Lin and refreshes totals. The currency
' routines copy exchange rates from one-shot bindings into the TxtMoneda controls and set how many
' decimals each control shows, from the MONEDA table.
Imports System.data.sqlClient

Namespace Stock
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

#Region "Eliminar Detalle"

    Private Sub EliminarDetalle()
        Dim lin_grilla As Long
        Dim cod_subcatego As String
        Dim cantidad As Decimal = 0
        Dim iva As Decimal = 0
        Dim preciocdescuento As Decimal = 0
        Dim totaliva As Decimal = 0
        Dim preciobruto As Decimal = 0
        Dim porcentajeiva As Decimal = 0
        Dim Exentaiva As Decimal = 0
        Dim vporcentajeiva As Decimal = 0
        Dim totalcantoxdescuento As Decimal = 0
        Dim totaldescuentopromocmensual As Decimal = 0
        Dim cantidadestockedicion As Decimal = 0
        Dim totaldescuento As Decimal = 0
        Dim vporcentajeMasCincuenta As Decimal = 0
        Dim vporcentajeMas As Decimal = 0
        Dim num1 As Long
        Dim ultimaFila As Long

        ' Does nothing unless the grid row is highlighted, which dgDetalle_MouseUp does on click.
        ' Deleting through Rows(CurrentRowIndex) relies on the grid row index matching the row's
        ' position in dtDetalle.
        If dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) = False Then
            Exit Sub
        End If

        ' lin_grilla receives the subcategory code of the product in TextBox9.Tag. The client type
        ' is read here because the promotion lookup below needs it.
        lin_grilla = funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), EmpCodigo)
        cod_tipo_cliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

        If MsgBox("¿Desea eliminar el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pedidos") = MsgBoxResult.No Then
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox9.Focus()
            Exit Sub
        End If

        Try
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Delete()
            ' Removes the bonus rows generated for this product. A deleted row leaves the filtered
            ' view, so the loop keeps deleting index 0. VB evaluates the For limit only once, so
            ' the Exit For test ends the loop. For 3 matching rows: deletes at 0, 0, 0, then 0 >
            ' -1 exits.
            dtDetalle.DefaultView.RowFilter = "CodProductopromocion = " & TextBox9.Tag & " "
            ultimaFila = dtDetalle.DefaultView.Count - 1
            For num1 = 0 To ultimaFila
                If num1 > ultimaFila Then Exit For
                dtDetalle.DefaultView.Delete(num1)
                ultimaFila = ultimaFila - 1
                num1 = num1 - 1
            Next num1

            dtDetalle.DefaultView.RowFilter = ""

            ' Sums CantidadAux over the remaining lines of the same subcategory. With no such
            ' lines Compute gives DBNull, and cod_subcatego stays Nothing when passed to the
            ' promotion check.
            Dim CanValor As Object = dtDetalle.Compute("Sum(CantidadAux)", "CodSubCat=" & lin_grilla & "")
            If CanValor IsNot DBNull.Value Then cod_subcatego = CStr(CanValor)

            dr2 = sentpromociones.ExisteSubCategoriaEnPromocion(lin_grilla, Fecha1.Text, cod_subcatego, TextBox5.Tag, TextBox17.Tag, cod_tipo_cliente)
            ' No matching promotion remains, so the subcategory's bonus rows go. The row amounts
            ' are then recomputed without a promotional discount.
            If dr2.HasRows = False Then
                dtDetalle.DefaultView.RowFilter = "CodSubCatPromocion = " & lin_grilla & " "
                ultimaFila = dtDetalle.DefaultView.Count - 1
                For num1 = 0 To ultimaFila
                    If num1 > ultimaFila Then Exit For
                    dtDetalle.DefaultView.Delete(num1)
                    ultimaFila = ultimaFila - 1
                    num1 = num1 - 1
                Next num1

                dtDetalle.DefaultView.RowFilter = ""

                For num2 As Integer = 0 To dtDetalle.Rows.Count - 1
                    ' Reset on every row and never raised in this loop. PorDesc, Descuento,
                    ' totaldescuento and totalcantoxdescuento therefore all come out 0 here.
                    totaldescuentopromocmensual = 0
                    cantidad = dtDetalle.Rows(num2).Item("cantidad")
                    preciobruto = dtDetalle.Rows(num2).Item("precioventabruto")
                    totalcantoxdescuento = 0
                    ultimocosto = dtDetalle.Rows(num2).Item("UltimoCosto")
                    porcentajeiva = dtDetalle.Rows(num2).Item("PorIva")
                    ' For PorIva 10 this gives 1.10. With CALCIVA = 1 and a nonzero Gravada, the
                    ' factor and rate fall back to 1 and 0, so no Iva is computed. Otherwise 1.10
                    ' and 10 are used.
                    vporcentajeMasCincuenta = 1 + (porcentajeiva / 100)
                    Exentaiva = 0
                    vporcentajeiva = 1
                    If CALCIVA = 1 Then
                        If CType(dtDetalle.Rows(num2).Item("Gravada"), Decimal) = 0 Then
                            vporcentajeMas = vporcentajeMasCincuenta
                            iva = porcentajeiva
                        Else
                            vporcentajeMas = vporcentajeiva
                            iva = Exentaiva
                        End If
                    Else
                        vporcentajeMas = vporcentajeMasCincuenta
                        iva = porcentajeiva
                    End If

                    If dtDetalle.Rows(num2).Item("CodSubCat") = lin_grilla Then
                        preciobruto = dtDetalle.Rows(num2).Item("precioventabruto")
                        cantidad = dtDetalle.Rows(num2).Item("Cantidad")
                        totaldescuento = (preciobruto * totaldescuentopromocmensual) / 100
                        totaldescuento = Math.Round(totaldescuento, canDecimales)

                        totalcantoxdescuento = (cantidad * preciobruto * totaldescuentopromocmensual) / 100
                        totalcantoxdescuento = Math.Round(totalcantoxdescuento, canDecimales)
                        ' TxtMoneda6 is overwritten for every matching row, so this test and the
                        ' one before it read the Gravada stored in the row itself.
                        If CType(dtDetalle.Rows(num2).Item("Gravada"), Decimal) = 0 Then    'si gravado es 0 tiene precio mas iva
                            cantidadestockedicion = (cantidad * preciobruto)
                            totaliva = 0
                            Exentaiva = 0
                            preciocdescuento = (preciobruto - totaldescuento)
                        Else
                            ' Example: cantidad 2, precio 110, PorIva 10, CALCIVA not 1, client
                            ' not exempt. Gravada = 220, the unit price drops to 110 / 1.10 = 100,
                            ' and Iva = 2 * 100 * 10 / 100 = 20.
                            cantidadestockedicion = 0 'sin el 10% de iva
                            totaliva = (cantidad * preciobruto)
                            preciocdescuento = (preciobruto - totaldescuento)
                            If Not ClienteExento = 1 Then
                                preciocdescuento = (preciocdescuento / vporcentajeMas)
                            Else
                                preciocdescuento = preciocdescuento
                            End If
                            Exentaiva = (cantidad * preciocdescuento * iva) / 100
                        End If
                        ' The amounts pass through TxtMoneda5 and TxtMoneda6 and their TextoSQL
                        ' before being stored, so Exenta and Gravada receive those controls' Text.
                        TxtMoneda5.Text = cantidadestockedicion
                        TxtMoneda6.Text = totaliva
                        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        dtDetalle.Rows(num2).Item("PorDesc") = totaldescuentopromocmensual
                        dtDetalle.Rows(num2).Item("Descuento") = totalcantoxdescuento
                        dtDetalle.Rows(num2).Item("Exenta") = TxtMoneda5.Text
                        dtDetalle.Rows(num2).Item("Gravada") = TxtMoneda6.Text
                        dtDetalle.Rows(num2).Item("Iva") = Exentaiva
                    End If
                Next num2
            End If
        Catch ex As Exception
            ' On any error the method leaves here, skipping renumbering, totals and the grid
            ' refresh below.
            MsgBox(ex.ToString)
            Exit Sub
        End Try

        ' Lin is rewritten as 1..n in table order so the line numbers stay contiguous after
        ' deletions.
        For num2 As Integer = 0 To dtDetalle.Rows.Count - 1
            dtDetalle.Rows(num2).Item("Lin") = num2 + 1
        Next num2

        EstadoDetalle = 0
        MakeTotales()
        limpiarDetalle()

        ' With no lines left the grid is unbound, and the client box becomes editable again.
        ' Otherwise the grid is rebound and positioned on the last line.
        If dtDetalle.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox2.ReadOnly = False
        Else
            MakeDataStyle()
            dgDetalle.DataSource = dtDetalle
            dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1
        End If

    End Sub

#End Region

#Region "Img Botones"

    ''' <summary>
    ''' Hover effect: the pointer over Volcar1 swaps in Volcar2, and leaving Volcar2 swaps back.
    ''' Borrar1 and Borrar2 work the same way.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' The delete action hangs on the hover image Borrar2, the one visible under the pointer.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

#End Region

    ''' <summary>
    ''' Sets the order currency to the fixed currency number "DL" and resolves its code and
    ''' description from MONEDA. Decimals are set before MonedaCotizacion loads the rates. Any
    ''' failure clears the currency fields instead of raising.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            codmoneda = CLng(TextBox6.Tag)
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ' Each binding copies the first row of the result into the control, and the binding is
            ' then cleared. The controls keep the value but do not stay bound to ds.
            ds = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox6.Tag), Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
        Catch
        Finally
            ' Runs even when the lookup threw, so an empty rate in either box always produces the
            ' warning about the order date.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
        End Try
    End Sub

    ''' <summary>
    ''' Same one-shot binding pattern as MonedaCotizacion, but there is no Try, so a failed lookup
    ''' raises to the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    ''' <summary>
    ''' Loads the sale rate of the product's currency, TextBox10.Tag, into TxtMoneda15, and lets
    ''' errors propagate.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox10.Tag), Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' The lookup uses the currency number in TextBox6.Text. A currency with DECIMALES = 0 shows
    ''' whole amounts, and any other shows CANDECIMALESIMPORTE digits. The last three controls are
    ''' fixed at 2 decimals.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = CInt(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo))
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
    End Sub

    Public Sub DecimalCotizacion()
        ' Rate decimals depend on a company-level flag rather than on the order currency.
        ' TxtMoneda35 always shows 5.
        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
        TxtMoneda35.TxtMonedaDecimales = 5
    End Sub

    Public Sub DecimalCotizacionProducto()
        ' Looked up by currency code, CODMONEDA, not by number. A currency without decimals still
        ' gets 2 digits here, while DecimalPrecio uses 0 in that case.
        If CBool(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo)) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
        TxtMoneda35.TxtMonedaDecimales = 5
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        If CBool(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo)) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet
            TextBox14.DataBindings.Clear()
            ' Unlike the currency routines, this binding is left in place, so TextBox14.Tag stays
            ' tied to ds.
            ds = sentPedidos.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", ds, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Checked in Finally, so the warning also appears after an error when Tag is still 0.
            If TextBox14.Tag = 0 Then Mensaje("No existe orden en Precio Prioridad, por favor verifique")
        End Try
    End Sub

#Region "Borra Detalle"

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        ' When saving is disabled there is no editable order, so the click only moves focus to
        ' New.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            If dgDetalle.CurrentRowIndex = -1 Then Exit Sub
            dgDetalle.Select(dgDetalle.CurrentRowIndex)
            ' Lines with a promotional product or subcategory code are bonus lines. They are never
            ' loaded for editing, and the entry fields are cleared instead.
            If dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodProductopromocion") > 0 Or _
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodSubcatPromocion") > 0 Then

                Call limpiarDetalle()
                Mensaje("Esta línea no se puede modificar porque corresponde a un producto BONIFICADO...")
            Else
                CargarLinea()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            TextBox9.Focus()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Disables GroupBox4 and Panel2 together, and HabilitarPaneles restores both.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox4.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub

#Region "Pantalla Buscar"

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Public Sub Buscar()

        ' Lists orders of the current branch with vendor, client, date in dd/mm/yyyy, and a
        ' status. The status is FACTURADO when some VENTAS row references the order's CODPEDIDO.
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR", "P.NUMPEDIDO", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", "P.CODSUCURSAL = " & SucCodigo & " AND P.CODEMPRESA = ", "", "", "V.DESVENDEDOR", "Vendedor", "RTRIM(C.APELLIDO)", "Cliente", "(CASE ISNULL((SELECT CODPEDIDO FROM VENTAS WHERE CODPEDIDO = P.CODPEDIDO),0) WHEN 0 THEN 'NO FACTURADO' ELSE 'FACTURADO' END)", "Estado", "CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103)", "Fecha", "")

        ' The search leaves the chosen key in Campo_clave_tablas, and 0 means nothing was chosen.
        ' CargarDatos is set before CargarDetalle reloads the lines.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar()
            CargarDatos = True
            CargarDetalle()
        End If

    End Sub

#End Region

End Class
End Namespace
