' Computes the totals of the sale being edited, loads the default IVA rate and the price priority,
' reacts to clicks and keys on the detail grid, and suggests a product's sale price. MakeTotales
' reads the detail rows in detVentas and calls CreaTablaDescuento, which groups them by discount
' percentage. It then fills the total boxes, storing dot-decimal copies of the IVA and gravada
' subtotal in their Tag. IvaPredeterminado and OrdenPrioridad fill TextBox12, TxtMoneda22,
' TxtMoneda23 and TextBox14.Tag. SugerirPrecioNuevo needs TextBox14.Tag for its first match pass,
' so OrdenPrioridad must have run first.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    Private Sub IvaPredeterminado()
        Try
            Dim sentiva As SentIva.Iva = New SentIva.Iva
            Dim DsIva As DataSet = New DataSet
            Dim DsIvaTotal As DataSet = New DataSet

            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ' Fetches the company's default IVA row; its CODIVA is bound to TextBox12 so the next
            ' query can look up that code's percentage and coefficient.
            DsIva = sentfuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", DsIva, "Table.CODIVA"))
            DsIvaTotal = sentiva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", DsIvaTotal, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", DsIvaTotal, "Table.COHEFICIENTE"))
            ' The bindings have already pushed the first row's values into Text, so clearing them
            ' keeps the values while detaching the boxes from the data sets.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            ' Runs after any outcome, so a missing default or a failed query both end with the
            ' request to enter an IVA.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try

            Dim DsPrioridad As DataSet = New DataSet

            TextBox14.DataBindings.Clear()
            ' Binds Tag, not Text, so the priority code is held invisibly and can be compared in
            ' the first price pass of SugerirPrecioNuevo.
            DsPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", DsPrioridad, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)

        Finally
            ' Any exception is shown above, and a load that leaves Tag empty or zero shows this
            ' message.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub DgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgDetalle.KeyDown
        ' Reacts only to the Delete key, and only after the user answers Yes does it show the
        ' message.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
                Exit Sub
            End If
        End If

    End Sub
    Private Sub DgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle.MouseUp
        ' With saving disabled the grid is read-only: focus moves to CmdNuevo and no line is
        ' loaded.
        If CmdGrabar.Enabled = False Then
            CmdNuevo.Focus()
            Exit Sub
        End If

        ' Lines can be reloaded for editing only when no TxtPresupuesto value is entered or the
        ' sale is one with an advance.
        If TxtPresupuesto.Text.Trim = "" Or VentaConAnticipo = 1 Then
            Try
                Dim Obj As DataGrid = sender
                Dim Hit As DataGrid.HitTestInfo = Obj.HitTest(e.X, e.Y)
                ' The first column of the clicked row becomes Linea, which CargarLinea then loads;
                ' any exception from the hit test, lookup or CargarLinea is swallowed, so a bad
                ' click does nothing visible.
                Linea = DgDetalle.Item(Hit.Row, 0)
                DgDetalle.Select(Hit.Row)
                CargarLinea()
            Catch
            Finally
            End Try
        End If

    End Sub
    Private Sub MakeTotales()
        Dim TotExenta As Decimal
        Dim TotGravada As Decimal
        Dim SubTotal As Decimal
        Dim TotIva As Decimal
        Dim TotIva10_5 As String
        Dim TotTraerPresupuesto As Decimal
        Dim PorcentajeDescuento As Decimal
        Dim ImporteDescuento As Decimal
        Dim TotDescuento As Decimal
        Dim TotCantidad As Decimal
        Dim varTotalIva As Decimal

        ' The gravada and exenta discount sums are reset here and rebuilt from the lines below,
        ' split by whether a line carries IVA.
        descuentogra = 0
        descuentoexe = 0

        ' TablaIva gets one row per IVA percentage; the line loop adds each line's Gravada into
        ' the matching row's IMPORTE.
        Dim DsIva As DataSet = sentVentas.DsIva(EmpCodigo)
        TablaIva = DsIva.Tables("Table")

        ' Rebuilds TablaDescuento with one zero-importe row per distinct PorDesc, so the loop
        ' below can accumulate into it.
        CreaTablaDescuento()


        'recorre las lineas de la venta y va sumando los importes
        For ContLinea As Integer = 1 To detVentas.Rows.Count
            TotTraerPresupuesto = detVentas.Rows(ContLinea - 1)("Exenta")
            TotExenta += TotTraerPresupuesto
            TotTraerPresupuesto = detVentas.Rows(ContLinea - 1)("Gravada")
            TotGravada += TotTraerPresupuesto
            TotTraerPresupuesto = detVentas.Rows(ContLinea - 1)("Iva")
            TotIva += TotTraerPresupuesto

            'si la linea tiene iva, o sea que esta ubicada en la colum Gravada
            If detVentas.Rows(ContLinea - 1)("Iva") > 0 Then
                descuentogra = descuentogra + detVentas.Rows(ContLinea - 1)("Descuento")
            Else
                descuentoexe = descuentoexe + detVentas.Rows(ContLinea - 1)("Descuento")
            End If

            TotTraerPresupuesto = detVentas.Rows(ContLinea - 1)("Descuento")
            TotDescuento += TotTraerPresupuesto
            TotTraerPresupuesto = detVentas.Rows(ContLinea - 1)("cantidad")
            TotCantidad += TotTraerPresupuesto
            'suma el iva de cada linea
            TotTraerPresupuesto = 0

            For CM As Integer = 1 To TablaIva.Rows.Count
                If detVentas.Rows(ContLinea - 1)("Poriva") = TablaIva.Rows(CM - 1)("PORCENTAJEIVA") Then
                    TotTraerPresupuesto = TablaIva.Rows(CM - 1)("IMPORTE")
                    TablaIva.Rows(CM - 1)("IMPORTE") = (TotTraerPresupuesto + detVentas.Rows(ContLinea - 1)("Gravada"))
                End If
            Next


            TotTraerPresupuesto = 0

            'agrupa el Importe por procentaje de Descuento
            For CM As Integer = 1 To TablaDescuento.Rows.Count
                If detVentas.Rows(ContLinea - 1)("PorDesc") = TablaDescuento.Rows(CM - 1)("PORCENTAJEDESCUENTO") Then
                    TotTraerPresupuesto = TablaDescuento.Rows(CM - 1)("IMPORTE")
                    ' A discount group's base is Gravada plus Exenta; for example, two lines at 10
                    ' percent with 800 and 200 leave IMPORTE 1000 in the 10 percent row.
                    TablaDescuento.Rows(CM - 1)("IMPORTE") = (TotTraerPresupuesto + detVentas.Rows(ContLinea - 1)("Gravada") + detVentas.Rows(ContLinea - 1)("Exenta"))
                End If
            Next

        Next
        'suma el total
        TotTraerPresupuesto = TotExenta + TotGravada
        TxtTotal.Text = TotTraerPresupuesto
        TxtTotal.TextoSQL(TxtTotal.Text)

        TxtSubTotalExenta.Text = TotExenta
        TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)

        TxtSubTotalGravada.Text = TotGravada
        TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)

        TxtTotalCantidad.Text = TotCantidad
        TxtTotalCantidad.TextoSQL(TxtTotalCantidad.Text)

        'busca el descuento total, sacando el importe(Gravada y exenta) por el porcentaje de descuento
        ImporteDescuento = 0
        ' Each positive percentage group adds round(IMPORTE × percentage / 100) to the discount:
        ' the 1000 at 10 percent above adds 100. Zero-percent groups and empty importes add
        ' nothing.
        For IVA As Integer = 1 To TablaDescuento.Rows.Count
            If TablaDescuento.Rows(IVA - 1)("PORCENTAJEDESCUENTO") > 0 Then
                PorcentajeDescuento = TablaDescuento.Rows(IVA - 1)("PORCENTAJEDESCUENTO")
                TotTraerPresupuesto = TablaDescuento.Rows(IVA - 1)("IMPORTE")
                If TotTraerPresupuesto > 0 Then
                    ImporteDescuento += Math.Round(((TotTraerPresupuesto * PorcentajeDescuento) / 100), canDecimales)
                End If
            End If
        Next

        ' The per-line Descuento sum from the loop is replaced by this grouped recomputation.
        TotDescuento = ImporteDescuento


        TotDescuento = Math.Round(TotDescuento, canDecimales)
        TxtTotalDescuento.Text = TotDescuento
        TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)

        'totales de iva
        If TxtTipoventa.Text = 0 Then
            TotIva = sentfuncion.Ajuste(TotIva, canDecimales)
            TxtTotalIva.Text = TotIva
            varTotalIva = TotIva
        Else
            TxtTotalIva.Text = 0
            varTotalIva = 0

            TotIva = 0
        End If
        TxtTotalIva.Text = varTotalIva
        TxtTotalIva.TextoSQL(TxtTotalIva.Text)


        'totales de iva 10 o 5
        If Not TotGravada = 0 Then
            ' Takes the IVA contained in a 10 percent inclusive amount after discount: with
            ' gravada 1100 and no discount, 1100 − 1100/1.1 = 100.
            TotIva = sentfuncion.Ajuste((TotGravada - TotDescuento) - (TotGravada - TotDescuento) / 1.1, canDecimales)
        End If


        TotIva10_5 = TotIva

        ' Turns a comma-decimal string into dot-decimal form, for example "100,5" becomes "100.5",
        ' and keeps it in Tag.
        TotIva10_5 = TotIva10_5.Replace(".", "")
        TotIva10_5 = TotIva10_5.Replace(",", ".")

        TxtTotalIva.Tag = TotIva10_5

        'saca los datos para ip final.
        If TxtTipoventa.Text = 1 Then
            ' For TxtTipoventa 1 the gravada subtotal excludes the IVA; with no TxtDescuento the
            ' IVA is redone as gravada/1.1 × 10/100, for 1100 again giving 100.
            SubTotal = TotGravada - TotIva

            If TxtDescuento.Text = 0 Then

                TotIva = Math.Round((((TotGravada / 1.1) * 10) / 100), canDecimales)
                SubTotal = TotGravada - TotIva


                TotIva10_5 = TotIva

                TotIva10_5 = TotIva10_5.Replace(".", "")
                TotIva10_5 = TotIva10_5.Replace(",", ".")

                TxtTotalIva.Tag = TotIva10_5

            End If
        Else
            SubTotal = TotGravada

        End If

        ' The shown IVA ends as the recomputed 10 percent figure, replacing the value written a
        ' few steps earlier.
        TxtTotalIva.Text = TotIva10_5
        TxtTotalIva.TextoSQL(TxtTotalIva.Text)


        SubTotal = sentfuncion.Ajuste(SubTotal, canDecimales)
        Dim cadena As String
        cadena = SubTotal.ToString
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        ' The subtotal gets the same comma-to-dot conversion and is kept in
        ' TxtSubTotalGravada.Tag, while its Text keeps the plain gravada total.
        TxtSubTotalGravada.Tag = cadena


        'sacas el total neto
        TotTraerPresupuesto = TotExenta + TotGravada + varTotalIva - TotDescuento
        TxtTotalFactura.Text = TotTraerPresupuesto
        TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)

    End Sub
    ''' <summary>
    ''' Three columns are created: Lin numbers the rows from 1, PORCENTAJEDESCUENTO holds each
    ''' distinct PorDesc of detVentas, and Importe starts at 0.
    ''' </summary>
    Private Sub CreaTablaDescuento()
        Dim data As DataRow
        TablaDescuento = New DataTable("TablaDescuento")
        Dim column As DataColumn
        column = New DataColumn("Lin", GetType(System.Int64))
        TablaDescuento.Columns.Add(column)
        column = New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))
        TablaDescuento.Columns.Add(column)
        column = New DataColumn("Importe", GetType(System.String))
        TablaDescuento.Columns.Add(column)

        Dim Existe As Boolean = False

        'recorre las lineas de la venta y va guardando en la tabla porcentaje descuento
        For contLinea As Integer = 1 To detVentas.Rows.Count
            Existe = False
            If TablaDescuento.Rows.Count > 0 Then
                'recorre la tabla en busca de existencia
                For contExiste As Integer = 1 To TablaDescuento.Rows.Count
                    ' The inner scan compares with every existing row, so a repeated percentage
                    ' such as two lines at 5 leaves a single 5 row.
                    If detVentas.Rows(contLinea - 1)("PorDesc") = TablaDescuento.Rows(contExiste - 1)("PORCENTAJEDESCUENTO") Then
                        Existe = True
                    End If
                Next
            End If

            If Not Existe Then
                Dim Ln As Integer = TablaDescuento.Rows.Count + 1
                data = TablaDescuento.NewRow()
                data("Lin") = Ln
                TablaDescuento.Rows.Add(data)
                TablaDescuento.Rows(Ln - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(contLinea - 1)("PorDesc")
                TablaDescuento.Rows(Ln - 1)("IMPORTE") = 0

            End If
        Next

    End Sub

#Region " Funciones para Calcular el precio de Venta por moneda y Prioridad "

    ''' <summary>
    ''' Loads the product's prices into detPrecio and tries up to five passes, from most to least
    ''' specific, taking the first pass that finds a match. If nothing matches in any pass, the
    ''' suggested price stays 0.
    ''' </summary>
    Sub SugerirPrecioNuevo(ByVal codigo As Long)
        Dim ContLoopDetPrecio As Integer
        Dim x As Integer

        Dim DsLgDetPrecio As DataSet = sentVentas.PreciosProducto(codigo, EmpCodigo).DataSet
        'Llevamos la Grilla del Detalle de Precio al DataTable
        detPrecio = DsLgDetPrecio.Tables("Table")

        Dim PrecioVentaEsc As Decimal
        Dim PrecioVentaMeC As Decimal
        Dim CotUS As Decimal
        Dim CotPYG As Decimal
        Dim fila As Long

        PrecioVentaEsc = 0
        x = 1
        ' A match sets x to 5 and the increment below makes it 6, ending the loop; with no match
        ' the next pass runs.
        Do While x <> 6
            For ContLoopDetPrecio = 0 To detPrecio.Rows.Count - 1
                fila = detPrecio.Rows(ContLoopDetPrecio)("codmoneda")
                ' These run for every row with that row's codmoneda, before the match tests, so
                ' they also run for rows that do not match.
                DecimalPrecio(fila)
                CotizacionMonedaPrecio(fila)

                ' txtPrecio serves as a conversion step from the row value to the Decimal
                ' PrecioVentaMeC.
                txtPrecio.Text = detPrecio.Rows(ContLoopDetPrecio)("precioventa")
                PrecioVentaMeC = txtPrecio.Text


                Select Case x
                    Case 1
                        ' Pass 1 needs the client type, the main currency and the priority code
                        ' from OrdenPrioridad; pass 2 drops the priority condition.
                        If detPrecio.Rows(ContLoopDetPrecio)("codtipocliente") = tipocliente And detPrecio.Rows(ContLoopDetPrecio)("codmoneda") = TxtMonedaPrincipal.Tag And detPrecio.Rows(ContLoopDetPrecio)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(ContLoopDetPrecio)("precioventa")
                            PrecioVentaEsc = txtPrecio.Text
                            x = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(ContLoopDetPrecio)("codtipocliente") = tipocliente And detPrecio.Rows(ContLoopDetPrecio)("codmoneda") = TxtMonedaPrincipal.Tag Then
                            txtPrecio.Text = detPrecio.Rows(ContLoopDetPrecio)("precioventa")
                            PrecioVentaEsc = txtPrecio.Text
                            x = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(ContLoopDetPrecio)("codtipocliente") = tipocliente And detPrecio.Rows(ContLoopDetPrecio)("codmoneda") = TextBox15.Tag Then
                            CotUS = TxtCotizacion1.Text
                            CotPYG = TxtMoneda24.Text
                            ' Passes 3 to 5 convert as price × TxtMoneda24 ÷ TxtCotizacion1,
                            ' adjusted to canDecimales: 10 × 7000 ÷ 1 gives 70000. TxtCotizacion1
                            ' must not be zero.
                            txtPrecio.Text = sentfuncion.Ajuste(((PrecioVentaMeC * CotPYG) / CotUS), canDecimales)
                            PrecioVentaEsc = txtPrecio.Text
                            x = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(ContLoopDetPrecio)("codtipocliente") = tipocliente And detPrecio.Rows(ContLoopDetPrecio)("codmoneda") = TextBox16.Tag Then
                            CotUS = TxtCotizacion1.Text
                            CotPYG = TxtMoneda24.Text
                            txtPrecio.Text = sentfuncion.Ajuste(((PrecioVentaMeC * CotPYG) / CotUS), canDecimales)
                            PrecioVentaEsc = txtPrecio.Text
                            x = 5
                            Exit For
                        End If
                    Case 5
                        ' Pass 5 takes any currency for the client type and has no Exit For, so
                        ' the last matching row sets the price.
                        If detPrecio.Rows(ContLoopDetPrecio)("codtipocliente") = tipocliente Then
                            CotUS = TxtCotizacion1.Text
                            CotPYG = TxtMoneda24.Text
                            txtPrecio.Text = sentfuncion.Ajuste(((PrecioVentaMeC * CotPYG) / CotUS), canDecimales)
                            PrecioVentaEsc = txtPrecio.Text
                            x = 5
                        End If
                End Select
            Next
            x = x + 1
        Loop
        ' The chosen price is kept in precioventalista and shown in TxtProductoPrecio.
        precioventalista = PrecioVentaEsc
        TxtProductoPrecio.Text = PrecioVentaEsc
        TxtProductoPrecio.TextoSQL(TxtProductoPrecio.Text)
    End Sub
#End Region

End Class
End Namespace
