' Works out the sale form's figures from shared tables and form controls. IvaPredeterminado and
' OrdenPrioridad load the default tax rate and the price priority code into text boxes.
' MakeTotales rebuilds TablaDescuento through CreaTablaDescuento, then sums the rows of detVentas
' into exempt, taxed, tax and per-percentage discount totals. SugerirPrecioNuevo reads
' TextBox14.Tag, which OrdenPrioridad sets, so its first tier can only match after that call. With
' Option Compare Text, string comparisons made with = in this file ignore case.
Option Compare Text

Imports Funcion
Imports BD
Imports TxtMoneda.TxtMoneda
Imports System.Data.SqlClient
Imports MetroFramework

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Each lookup feeds the next: the default tax code is bound to TextBox12, and its text is the
    ''' key for fetching the percentage and coefficient. Only SqlException is caught, but the
    ''' Finally check runs in every case, so an empty percentage always prompts the user.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim senIva As New SentIva.Iva
            Dim dts As New DataSet
            Dim dts_ As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            dts = sentfuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dts, "Table.CODIVA"))
            dts_ = senIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dts_, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dts_, "Table.COHEFICIENTE"))

            ' Clearing the bindings right after adding them keeps the text the bindings put in,
            ' and stops the controls from staying linked to the datasets.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try

            Dim dtsfinal As New DataSet
            TextBox14.DataBindings.Clear()
            dtsfinal = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' The code is bound to Tag rather than Text, and case 1 of SugerirPrecioNuevo compares
            ' each price row against this tag.
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("tag", dtsfinal, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' A load error is shown above. A zero tag means that no
            ' priority order was found.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub
    Private Sub DgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim mensajeborrar As MsgBoxResult
            mensajeborrar = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If mensajeborrar = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click loads a detail line only while saving is enabled, and only when there is no budget
    ''' text or VentaConAnticipo is 1. The column 0 value of the row that was hit becomes Linea
    ''' before CargarLinea runs. Any error in that sequence is caught without a message.
    ''' </summary>
    Private Sub DgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle.MouseUp
        If CmdGrabar.Enabled = False Then
            CmdNuevo.Focus()
        Else
            If TxtPresupuesto.Text.Trim = "" Or VentaConAnticipo = 1 Then
                Try
                    Dim dg As DataGrid = CType(sender, DataGrid)
                    Dim myDataGridHitInfo As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

                    Linea = DgDetalle.Item(myDataGridHitInfo.Row, 0)

                    DgDetalle.Select(myDataGridHitInfo.Row)

                    CargarLinea()
                Catch
                Finally
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every total is rebuilt from scratch on each call. descuentogra and descuentoexe are reset
    ''' here because the later tax formula reads descuentogra.
    ''' </summary>
    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0
        Dim dts As DataSet
        ' TablaIva is reloaded on each call, so IMPORTE only collects this call's taxed amounts on
        ' top of whatever the query returns.
        dts = sentVentas.DsIva(EmpCodigo)
        TablaIva = dts.Tables("Table")
        ' Rebuilding the discount groups sets every IMPORTE back to 0, so calling this method
        ' again does not count amounts twice.
        CreaTablaDescuento()
        Dim totex, totgra, subtot, iva, ivaf, impdesc, descuento, Porcdesc, substotgr As Decimal
        Dim canitems, total, cantidad, i, cant As Integer, totcantidad As Decimal, descrip As Decimal
        Dim cadena As String, cadena1 As String
        totex = 0
        totgra = 0
        subtot = 0
        iva = 0
        descuento = 0
        impdesc = 0
        canitems = detVentas.Rows.Count
        For total = 1 To canitems
            totex += CDec(detVentas.Rows(total - 1).Item("Exenta"))
            totgra += CDec(detVentas.Rows(total - 1).Item("Gravada"))
            iva += CDec(detVentas.Rows(total - 1).Item("Iva"))
            ' A row whose Iva is positive adds its discount to the taxed discount, and any other
            ' row adds it to the exempt discount.
            If detVentas.Rows(total - 1).Item("Iva") > 0 Then
                descuentogra += detVentas.Rows(total - 1).Item("Descuento")
            Else
                descuentoexe += detVentas.Rows(total - 1).Item("Descuento")
            End If
            descuento += CDec(detVentas.Rows(total - 1).Item("Descuento"))
            totcantidad += CDec(detVentas.Rows(total - 1).Item("cantidad"))
            '' Cargo los importes de IVA y Discriminacion
            descrip = 0
            cant = TablaIva.Rows.Count
            For i = 1 To cant
                ' Taxed amounts are summed per matching tax percentage. For example, two 10
                ' percent rows with Gravada 100 and 50 add 150 to that rate's IMPORTE.
                If detVentas.Rows(total - 1).Item("Poriva") = TablaIva.Rows(i - 1).Item("PORCENTAJEIVA") Then
                    descrip = TablaIva.Rows(i - 1).Item("IMPORTE") 'Esto hace el Acumulador
                    TablaIva.Rows(i - 1).Item("IMPORTE") = descrip + detVentas.Rows(total - 1).Item("Gravada")
                End If
            Next
            descrip = 0
            cantidad = TablaDescuento.Rows.Count
            For i = 1 To cantidad
                If detVentas.Rows(total - 1).Item("PorDesc") = TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO") Then
                    descrip = TablaDescuento.Rows(i - 1).Item("IMPORTE") 'Esto hace el Acumulador
                    ' IMPORTE is a String column, so each addition converts the stored text to a
                    ' number and writes the new sum back as text. The base of a discount group
                    ' counts both exempt and taxed amounts.
                    TablaDescuento.Rows(i - 1).Item("IMPORTE") = descrip + detVentas.Rows(total - 1).Item("Gravada") + detVentas.Rows(total - 1).Item("Exenta")
                End If
            Next

        Next
        subtot = totex + totgra
        TxtTotal.Text = subtot
        TxtTotal.TextoSQL(TxtTotal.Text)
        TxtSubTotalExenta.Text = totex
        TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
        TxtSubTotalGravada.Text = totgra
        TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
        TxtTotalCantidad.Text = totcantidad
        TxtTotalCantidad.TextoSQL(TxtTotalCantidad.Text)
        impdesc = 0
        cantidad = TablaDescuento.Rows.Count
        ' The discount is recomputed per group from its base. A 5 percent group with a base of 200
        ' adds round(10, canDecimales) = 10. Groups at 0 percent, or with a base that is not
        ' positive, add nothing. The sum replaces the per-row discount total collected in the
        ' loop.
        For i = 1 To cantidad
            If TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO") > 0 Then
                Porcdesc = TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO")
                substotgr = TablaDescuento.Rows(i - 1).Item("IMPORTE")
                If substotgr > 0 Then impdesc = impdesc + Math.Round(((substotgr * Porcdesc) / 100), canDecimales)
            End If
        Next
        descuento = impdesc
        descuento = Math.Round(descuento, canDecimales)
        TxtTotalDescuento.Text = descuento
        TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
        ' ivaf is the tax that goes into the invoice total. It is the adjusted sum of the row
        ' taxes when TxtTipoventa is 0, and 0 otherwise.
        If TxtTipoventa.Text = 0 Then
            iva = sentfuncion.Ajuste(iva, canDecimales)
            TxtTotalIva.Text = iva
            ivaf = iva
        Else
            TxtTotalIva.Text = 0
            ivaf = 0
            iva = 0
        End If
        TxtTotalIva.Text = ivaf
        TxtTotalIva.TextoSQL(TxtTotalIva.Text)
        Dim subtotgra As String
        If totgra <> 0 Then
            ' When there is a taxed amount, iva is recalculated from the net taxed total. With
            ' totgra 220 and descuentogra 0, the result is 220 - 220/1.1 = 20. This value goes
            ' into TxtTotalIva, but ivaf keeps the earlier figure for the invoice total.
            iva = sentfuncion.Ajuste((totgra - descuentogra) - (totgra - descuentogra) / 1.1, canDecimales)
        End If
        subtotgra = iva
        ' The two replacements turn a comma-decimal text into dot-decimal form. For example,
        ' "1.234,56" becomes "1234.56".
        subtotgra = subtotgra.Replace(".", "")
        subtotgra = subtotgra.Replace(",", ".")
        TxtTotalIva.Tag = subtotgra
        ' For TxtTipoventa 1, the taxed subtotal has the tax taken out. When TxtDescuento is 0,
        ' the tax is worked out from totgra instead: 220 gives round(200 * 10 / 100) = 20, which
        ' leaves a subtotal of 200.
        If TxtTipoventa.Text = 1 Then
            substotgr = totgra - iva
            If TxtDescuento.Text = 0 Then
                iva = Math.Round((totgra / 1.1) * 10 / 100, canDecimales)
                substotgr = totgra - iva '' retorno al Stotgravada sin iva incluido

                subtotgra = iva
                subtotgra = subtotgra.Replace(".", "")
                subtotgra = subtotgra.Replace(",", ".")
                TxtTotalIva.Tag = subtotgra
            End If
        Else
            substotgr = totgra
        End If
        ' The display is overwritten with the dot-decimal tax string, which is the same value as
        ' the tag.
        TxtTotalIva.Text = subtotgra
        TxtTotalIva.TextoSQL(TxtTotalIva.Text)
        substotgr = sentfuncion.Ajuste(substotgr, canDecimales)

        cadena = substotgr
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")

        TxtSubTotalGravada.Tag = cadena

        ' The invoice total is subtot + ivaf - descuento. For example, 300 + 0 - 10 gives 290.
        cadena1 = subtot + ivaf - descuento
        TxtTotalFactura.Text = cadena1
        TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)
    End Sub
    ''' <summary>
    ''' Builds one row per distinct PorDesc value in detVentas, with Lin numbered 1, 2, … and
    ''' IMPORTE starting at "0". Because PORCENTAJEDESCUENTO is a String column, the duplicate check
    ''' compares the values under text comparison. An empty detVentas gives an empty table, so no
    ''' discount is computed.
    ''' </summary>
    Private Sub CreaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim PORCENTAJEDESCUENTO As New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(String))
        TablaDescuento.Columns.Add(Lin)
        TablaDescuento.Columns.Add(PORCENTAJEDESCUENTO)
        TablaDescuento.Columns.Add(Importe)
        Dim existe As Boolean = False, i, cant As Integer
        cant = detVentas.Rows.Count
        For i = 1 To cant
            existe = False
            If TablaDescuento.Rows.Count > 0 Then
                Dim xi, xc As Integer
                xc = TablaDescuento.Rows.Count
                For xi = 1 To xc
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(xi - 1).Item("PORCENTAJEDESCUENTO") Then
                        existe = True
                    End If
                Next
            End If
            If existe = False Then
                Dim f As Integer = TablaDescuento.Rows.Count + 1, Fi As DataRow
                Fi = TablaDescuento.NewRow
                Fi("Lin") = f
                TablaDescuento.Rows.Add(Fi)
                TablaDescuento.Rows(f - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(f - 1).Item("IMPORTE") = 0
            End If
        Next
    End Sub
    ''' <summary>
    ''' Tries up to five tiers in order: customer type, main currency and priority; then customer
    ''' type and main currency; then customer type with the currency in TextBox15.Tag; then with the
    ''' currency in TextBox16.Tag; then customer type alone. A match sets l to 5, and the increment
    ''' then ends the While loop. Cases 1 to 4 take the first matching row, while case 5 keeps
    ''' scanning, so the last matching row wins there. If nothing matches, the suggested price is 0.
    ''' </summary>
    Public Sub SugerirPrecioNuevo(ByVal codigo As Long)
        Dim i, l As Integer, sigprioridad As Decimal, precioNuevo As DataSet
        Dim precioventa, cotizacion, moni As Decimal, MyCodMoneda As Long
        precioNuevo = sentVentas.PreciosProducto(codigo, EmpCodigo).DataSet
        detPrecio = precioNuevo.Tables("Table")
        sigprioridad = 0
        l = 1
        While l < 6
            For i = 0 To detPrecio.Rows.Count - 1
                MyCodMoneda = detPrecio.Rows(i).Item("codmoneda")
                ' These calls and the write to txtPrecio run for every row before the tier test.
                ' The cotización text boxes are therefore read after the calls for the row being
                ' tested.
                DecimalPrecio(MyCodMoneda)
                CotizacionMonedaPrecio(MyCodMoneda)
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                precioventa = CDec(txtPrecio.Text)
                Select Case l
                    Case 1
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TxtMonedaPrincipal.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            sigprioridad = CDec(txtPrecio.Text)
                            l = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TxtMonedaPrincipal.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            sigprioridad = CDec(txtPrecio.Text)
                            l = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            cotizacion = CDec(TxtCotizacion1.Text)  ''Cotizacion de la Moneda de Venta
                            moni = CDec(TxtMoneda24.Text)
                            ' The price is converted by precioventa * TxtMoneda24 /
                            ' TxtCotizacion1. For example, 10 * 500 / 1000 gives 5 before the
                            ' Ajuste adjustment.
                            txtPrecio.Text = sentfuncion.Ajuste((precioventa * moni) / cotizacion, canDecimales)
                            sigprioridad = CDec(txtPrecio.Text)
                            l = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            cotizacion = CDec(TxtCotizacion1.Text)  ''Cotizacion de la Moneda de Venta
                            moni = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentfuncion.Ajuste((precioventa * moni) / cotizacion, canDecimales)
                            sigprioridad = CDec(txtPrecio.Text)
                            l = 5
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente Then
                            cotizacion = CDec(TxtCotizacion1.Text)  ''Cotizacion de la Moneda de Venta
                            moni = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentfuncion.Ajuste((precioventa * moni) / cotizacion, canDecimales)
                            sigprioridad = CDec(txtPrecio.Text)
                            l = 5
                        End If
                End Select
            Next
            l += 1
        End While
        ' The chosen price is stored both as the list price and as the product price shown on the
        ' form.
        precioventalista = sigprioridad
        TxtProductoPrecio.Text = sigprioridad
        TxtProductoPrecio.TextoSQL(TxtProductoPrecio.Text)
    End Sub
End Class
End Namespace
