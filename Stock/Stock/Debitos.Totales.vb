' Computes and displays the totals of a sales debit document from its detail rows, and handles
' product entry by barcode into that detail. MakeTotales reads the detVentas table and a freshly
' loaded IVA rate table. It sums the exempt, taxed, discount and quantity columns, derives the IVA
' per rate and writes the figures into the TxtMoneda boxes, with dot-decimal copies in some Tag
' properties. TextBox9_Validated resolves a typed barcode to a product, decides whether to edit an
' existing line or start a new one, binds the product's data, adjusts price and cost, checks
' branch stock and fills the commission and discount fields. creaTablaDescuento builds a table
' with each distinct discount percentage found in the detail. Form fields such as EstadoDetalle,
' Linea, precioventalista and the IVA mode in TextBox11 carry state between these steps.
Imports System.Data.SqlClient
Imports Stock.CConexion
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports funciones.Funciones
Imports Stock.clfiltro
Imports Stock.ModuloFacturacionElectronica

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the class-level discount accumulators first, because they are summed across rows
    ''' below and would otherwise keep the previous run's amounts.
    ''' </summary>
    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0
        Dim exe As Decimal = 0
        Dim grb As Decimal = 0
        Dim ivatotal As Decimal = 0
        Dim Totalold As Decimal = 0
        Dim Totalnew As Decimal = 0
        Dim ivtorig As Decimal = 0
        ' The IVA table is reloaded on every call so the per-rate IMPORTE sums start from the
        ' values the query returns. Reusing the previous table would add this run's taxed amounts
        ' on top of the last call's.
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim extotal As Decimal
        Dim grbtotal As Decimal
        Dim iva As Decimal
        Dim impclase As Decimal
        Dim a As Integer
        Dim codcategoria As Integer
        Dim gravadatotal As Decimal
        Dim coefir As Decimal
        Dim poriva As Decimal
        Dim importe As Decimal
        Dim descuneto As Decimal
        Dim imptemp As Decimal
        Dim descunetototal As Decimal
        Dim cantidad As Decimal
        Dim numreg As Integer
        Dim impdes As Decimal
        Dim ivaExentas As Decimal = 0
        Dim diferencia As Decimal
        Dim tempint As String
        Dim tempdecimal As String

        ' Each detail row adds its Exenta, Gravada, Iva, Descuento and cantidad values to running
        ' totals. Rows are read by zero-based index i - 1.
        Dim rowCount As Integer = Me.detVentas.Rows.Count
        Dim i As Integer
        For i = 1 To rowCount
            importe = detVentas.Rows(i - 1).Item("Exenta")
            extotal = extotal + importe
            importe = detVentas.Rows(i - 1).Item("Gravada")
            grbtotal = grbtotal + importe
            importe = detVentas.Rows(i - 1).Item("Iva")
            impclase = impclase + importe
            ' Discounts are split by whether the row carries IVA: Iva above 0 goes to descuentogra
            ' and Iva of exactly 0 goes to descuentoexe. A row whose Descuentolinea is 100 adds to
            ' neither. A negative Iva is counted in neither split but still counts in impdes
            ' below.
            If detVentas.Rows(i - 1).Item("Iva") > 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentogra = descuentogra + detVentas.Rows(i - 1).Item("Descuento")
            End If

            If detVentas.Rows(i - 1).Item("Iva") = 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(i - 1).Item("Descuento")
            End If

            ' impdes collects every discount except those of rows with a 100 percent line
            ' discount. It becomes the document discount that is shown and added back to reach the
            ' subtotal.
            If detVentas.Rows(i - 1).Item("descuentolinea") <> 100 Then
                importe = detVentas.Rows(i - 1).Item("Descuento")
                impdes = impdes + importe
            End If

            importe = detVentas.Rows(i - 1).Item("cantidad")
            cantidad = cantidad + importe
            numreg = TablaIva.Rows.Count

            ' Adds the row's taxed amount to each IVA table row whose PORCENTAJEIVA equals the
            ' row's Poriva. A rate missing from the table contributes no IVA later, and a rate
            ' listed twice receives the amount twice.
            Dim j As Integer = 1
            While j <= numreg
                If detVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(j - 1).Item("PORCENTAJEIVA") Then
                    importe = TablaIva.Rows(j - 1).Item("IMPORTE")
                    TablaIva.Rows(j - 1).Item("IMPORTE") = importe + detVentas.Rows(i - 1).Item("Gravada")
                End If
                j = j + 1

            End While
            importe = 0

        Next

        ' TxtMoneda7 holds the exempt total, TxtMoneda8 the taxed total, TxtMoneda26 the summed
        ' quantity and TxtMoneda10 the discount rounded to canDecimales.
        TxtMoneda7.Text = extotal
        TxtMoneda8.Text = grbtotal
        TxtMoneda26.Text = cantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        Dim impivatotal As Decimal = 0
        impdes = System.Math.Round(impdes, canDecimales)
        TxtMoneda10.Text = impdes
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        importe = 0
        ' The subtotal adds the discount back onto exempt plus taxed. For example, exempt 50,
        ' taxed 200 and discount 10 give 260.
        importe = extotal + grbtotal + impdes
        TxtMoneda9.Text = importe
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        impivatotal = 0
        Dim ie As Integer = TablaIva.Rows.Count
        Dim j1 As Integer = 1
        ' Derives IVA per rate from the accumulated taxed amounts, skipping rates of 0 and rates
        ' with no taxed amount. Each rate's tax is rounded before summing, so the result can
        ' differ in the last decimal from rounding the grand total once.
        While j1 <= ie

            If TablaIva.Rows(j1 - 1).Item("PORCENTAJEIVA") > 0 Then
                coefir = TablaIva.Rows(j1 - 1).Item("COHEFICIENTE")
                poriva = TablaIva.Rows(j1 - 1).Item("PORCENTAJEIVA")
                importe = TablaIva.Rows(j1 - 1).Item("IMPORTE")
                If importe > 0 Then
                    ' When TextBox11 is 1, the taxed amounts already include IVA and are first
                    ' divided by the rate's coefficient. For example, 121 with coefficient 1.21
                    ' and rate 21 becomes 100 and yields 21 of tax. With TextBox11 at 0, the same
                    ' 121 yields 25.41.
                    If TextBox11.Text = 1 Then
                        importe = importe / coefir
                    End If

                    impivatotal = impivatotal + System.Math.Round(importe * poriva / 100, canDecimales)

                End If

            End If

            j1 = j1 + 1
        End While

        iva = impivatotal

        ' With TextBox11 at 0, the computed IVA is displayed and counted in the total. Otherwise
        ' TxtMoneda11 shows 0 and the total adds no IVA, while iva still holds the computed amount
        ' for the Tag values below.
        If TextBox11.Text = 0 Then
            iva = System.Math.Round(iva, canDecimales)
            TxtMoneda11.Text = iva
            ivatotal = iva
        Else
            iva = System.Math.Round(iva, canDecimales)
            TxtMoneda11.Text = 0
            ivatotal = 0
        End If
        TxtMoneda11.Text = ivatotal
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        ' Converts the culture-formatted number to a dot-decimal string by removing "." and
        ' turning "," into "." so that "1.234,56" becomes "1234.56". This assumes a culture that
        ' writes ',' as the decimal separator and '.' for thousands.
        tempint = iva
        tempint = tempint.Replace(".", "")
        tempint = tempint.Replace(",", ".")
        TxtMoneda11.Tag = tempint
        ' The Tag of the taxed total gets the taxed amount minus iva plus the discount, rounded.
        ' For example, taxed 121, iva 21 and discount 0 give "100". iva is used here in both
        ' TextBox11 modes, not ivatotal.
        diferencia = CDec(TxtMoneda8.Text) - iva + impdes
        tempdecimal = diferencia
        tempdecimal = System.Math.Round(CType(tempdecimal, Decimal), canDecimales)
        tempdecimal = tempdecimal.Replace(".", "")
        tempdecimal = tempdecimal.Replace(",", ".")
        TxtMoneda8.Tag = tempdecimal
        ' The exempt total's Tag is the same exempt amount, rounded and dot-decimal formatted,
        ' with no adjustment.
        diferencia = TxtMoneda7.Text
        tempdecimal = diferencia
        tempdecimal = System.Math.Round(CType(tempdecimal, Decimal), canDecimales)
        tempdecimal = tempdecimal.Replace(".", "")
        tempdecimal = tempdecimal.Replace(",", ".")
        TxtMoneda7.Tag = tempdecimal
        ' The grand total is exempt plus taxed plus ivatotal, so IVA is added only in the mode
        ' where prices did not already include it.
        importe = extotal + grbtotal + ivatotal
        TxtMoneda12.Text = importe
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub

    ''' <summary>
    ''' Builds TablaDescuento with one row per distinct PorDesc value in the detail. Rows are
    ''' numbered 1..n in Lin in order of first appearance, and each starts with an IMPORTE of 0.
    ''' </summary>
    Private Sub creaTablaDescuento()

        TablaDescuento = New DataTable("TablaDescuento")
        Dim col1 As New DataColumn("Lin", System.Type.GetType("System.Int64"))
        Dim col2 As New DataColumn("PORCENTAJEDESCUENTO", System.Type.GetType("System.String"))
        Dim col3 As New DataColumn("Importe", System.Type.GetType("System.String"))

        TablaDescuento.Columns.Add(col1)
        TablaDescuento.Columns.Add(col2)
        TablaDescuento.Columns.Add(col3)

        Dim noexiste As Boolean = False

        Dim i As Integer

        Dim rowCount As Integer = Me.detVentas.Rows.Count
        Dim j As Integer
        For i = 1 To rowCount
            noexiste = False

            If TablaDescuento.Rows.Count > 0 Then
                Dim numreg As Integer = TablaDescuento.Rows.Count
                For j = 1 To numreg
                    ' PorDesc is compared against a string column through VB's late-bound
                    ' comparison. The inner loop keeps scanning after a match, but one hit is
                    ' enough to mark the value as already present.
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") Then
                        noexiste = True
                    End If
                Next
            End If

            If noexiste = False Then
                ' Linea is the row count before the add plus one, so after Rows.Add it is also the
                ' one-based position of the new row. "IMPORTE" reaches the "Importe" column
                ' because DataTable column lookup by name ignores case.
                Dim row As DataRow = TablaDescuento.NewRow()
                'selecciono la ultima fila
                Dim Linea As Integer = TablaDescuento.Rows.Count + 1

                row("Lin") = Linea
                'Agrego la fila al DataTable
                TablaDescuento.Rows.Add(row)

                TablaDescuento.Rows(Linea - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(Linea - 1).Item("IMPORTE") = 0
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Sets four display decimals on TxtMoneda5 through TxtMoneda8 before this handler writes any
    ''' value into them.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4

        Dim codlista As Long
        Dim MontoTotal As Decimal

        Dim Cantidadstock As Decimal
        Dim cantarticulo As Decimal
        Dim CantidadSucursal As Decimal
        Dim cantidadOld As Decimal

        Dim cod As Integer
        Dim cantstock As Decimal

        Dim dscrDS As DataSet
        Dim dscrDS4 As DataSet
        Dim Total As Decimal
        Dim cantidadnew As Decimal
        Dim Cantidadcaja As Decimal
        Dim totalcaja As Decimal

        ' An empty code only clears the detail entry fields. Any other code is resolved step by
        ' step, and the handler returns early for a scale barcode or an inactive product.
        If (TextBox9.Text <> "") Then

            'si el texto del codigo tiene 13 digitos,
            'en los 2 primeros hay un "20",
            ' es porque el codigo es generado con la balanza ver en inicio
            'codigo productos pesables
            If TextBox9.Text.Length = 13 Then
                ' A 13-character code starting with "20" is handed to CodigoBarra, and the rest of
                ' the handler is skipped, so weighed products never reach the lookup below.
                If TextBox9.Text.Substring(0, 2) = "20" Then
                    CodigoBarra()
                    Exit Sub
                End If
            End If

            ' Validar_Tabla returns the product code for the barcode. A result of 0 means not
            ' found and leads to the "no existe" message at the end.
            codlista = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            If codlista <> 0 Then

                ' TextBox6 becomes read-only once a product is accepted. A new line on a FAC
                ' document is refused when the detail already holds cantidadLineas rows, but
                ' editing an existing line is still allowed.
                TextBox6.ReadOnly = True
                'si las lineas son iguales a las que esta definidas
                If detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And TextBox3.Text = "FAC" Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                Else
                    Dim itemcant As Decimal
                    ' For a new line of a non-weighed item, the quantity defaults to 1.
                    If etiquetaPesable <> "20" Then
                        If EstadoDetalle = 0 Then

                            itemcant = 1
                            TxtMoneda3.Text = itemcant
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        End If
                    End If
                    Dim i As Integer
                    Dim rowCount As Integer = Me.detVentas.Rows.Count

                    Dim cantidadantes As Decimal
                    Dim cantidaditem As Decimal
                    ' Looks for an existing detail row with the same code. The first match
                    ' switches to edit mode (EstadoDetalle 2), points Linea at that row, sets the
                    ' quantity box to 1 and reloads the row's stored gross price.
                    For i = 1 To rowCount
                        ' While already editing, the row at Linea is skipped so the scan can move
                        ' to another row with the same code. In new-line mode every row is
                        ' checked, and in any other state none are.
                        If EstadoDetalle = 2 And i <> Linea Then

                            If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = i
                                cantidadantes = detVentas.Rows(i - 1).Item("Cantidad")
                                cantidaditem = TxtMoneda3.Text
                                TxtMoneda3.Text = 1
                                TxtMoneda4.Text = detVentas.Rows(i - 1).Item("precioventabruto")
                                Exit For
                            End If

                        Else
                            If EstadoDetalle = 0 Then
                                If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                                    EstadoDetalle = 2
                                    Linea = i

                                    cantidadantes = detVentas.Rows(i - 1).Item("Cantidad")
                                    cantidaditem = TxtMoneda3.Text
                                    TxtMoneda3.Text = 1

                                    TxtMoneda4.Text = detVentas.Rows(i - 1).Item("precioventabruto")
                                    Exit For
                                End If
                            End If
                        End If


                    Next

                    dscrDS = New DataSet
                    dscrDS4 = New DataSet
                    TextBox9.Tag = codlista
                    dscrDS.Dispose()
                    dscrDS.Clear()
                    ' Productos_Datos fills dscrDS, and its first table's columns are bound to the
                    ' description, currency, cost, IVA, discount and status boxes. Earlier
                    ' bindings are cleared first so a box never carries two bindings for the same
                    ' property.
                    dscrDS = sentVentas.Productos_Datos(codlista, EmpCodigo, SucCodigo, 1, TextBox6.Tag)
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()

                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New Binding("Text", dscrDS, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", dscrDS, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", dscrDS, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", dscrDS, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", dscrDS, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", dscrDS, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", dscrDS, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", dscrDS, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", dscrDS, "Table.PRODUCTOACTIVO"))

                    ' An exempt client overrides the bound IVA with rate 0 and coefficient 1. This
                    ' later sends the line amount to the exempt column.
                    If ClienteExento = 1 Then
                        TxtMoneda19.Text = 0
                        TxtMoneda20.Text = 1
                    End If

                    ' The PRODUCTOACTIVO flag bound into TextBox19.Tag stops an inactive product
                    ' here, before any price or stock work.
                    If TextBox19.Tag = 0 Then

                        Mensaje("Este producto ya está INACTIVO...")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If

                    DecimalCotizacionProducto()
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                    ' A new line starts at price 0 so SugerirPrecio supplies the price. An edited
                    ' line keeps the price loaded from its detail row.
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        MontoTotal = TxtMoneda4.Text
                    End If

                    Call SugerirPrecio(codlista, listaprecio)               'sugiere el precio de venta por la lista de precios
                    codmoneda = TextBox6.Tag
                    Call CotizacionMonedaProducto()

                    ' With TextBox11 at 1, the list price gets IVA added, taken from TxtMoneda19
                    ' when CALCIVA is 0 and from TxtMoneda22 otherwise. For example, list price
                    ' 100 at 21 percent gives 121 before Ajuste and rounding to canDecimales.
                    If TextBox11.Text = 1 Then
                        Dim PrecioConIva As Decimal
                        Dim preciolista As Decimal
                        Dim iva As Decimal
                        preciolista = precioventalista
                        If CALCIVA = 0 Then
                            iva = TxtMoneda19.Text
                        Else
                            iva = TxtMoneda22.Text
                        End If
                        PrecioConIva = preciolista + (preciolista * iva / 100)
                        PrecioConIva = sentFuncion.Ajuste(PrecioConIva, 2)
                        PrecioConIva = System.Math.Round(PrecioConIva, canDecimales)
                        TxtMoneda4.Text = PrecioConIva
                        TxtMoneda4.TextoSQL(PrecioConIva)

                    End If

                    ' precioventalista is refreshed from the price box, so the suggested price,
                    ' with IVA included when applicable, becomes the floor checked under
                    ' ModificaPrecio 2.
                    precioventalista = TxtMoneda4.Text

                    If TxtMoneda18.Text = "" Then
                        TxtMoneda18.Text = 0
                    End If
                    ultimocosto = TxtMoneda18.Text

                    ' When the product currency in TextBox10.Tag differs from TextBox6.Tag, the
                    ' last cost is scaled by TxtMoneda15 over TxtMoneda1 and passed through
                    ' Ajuste. For example, cost 10 with 5 and 1 gives 50. costopro is converted
                    ' the same way, while costoproorigen keeps the unconverted value.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = sentFuncion.Ajuste(ultimocosto * CType(TxtMoneda15.Text, Double) / CType(TxtMoneda1.Text, Double), 2)
                    End If

                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                    costopro = TxtMoneda28.Text
                    costoproorigen = TxtMoneda28.Text
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = sentFuncion.Ajuste(costopro * CType(TxtMoneda15.Text, Double) / CType(TxtMoneda1.Text, Double), 2)
                    End If

                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If

                    ' Reads the product's stock for the branch in txtNumSucursal.Tag. When
                    ' StockNegativo is 0, a stock of zero, a quantity above stock or no stock row
                    ' calls agregarNuevoDetalle and shows a message, and the handler then
                    ' continues.
                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag)
                    cantarticulo = TxtMoneda3.Text
                    If dr.HasRows Then

                        While (dr.Read())

                            CantidadSucursal = (dr("cantidad"))

                            If CantidadSucursal = 0 And StockNegativo = 0 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                Call agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                            Else
                                If cantarticulo > CantidadSucursal And StockNegativo = 0 Then
                                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    Call agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                End If

                            End If
                        End While
                    Else
                        If StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            Call agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                        End If

                    End If
                    ' Closes the shared reader dr once the stock rows have been read.
                    dr.Close()

                    ' Line amounts are computed only while cmdGrabar is enabled and the quantity
                    ' box is not empty.
                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then

                        Dim cantidad As Decimal
                        Dim precio As Decimal

                        cantidad = TxtMoneda3.Text
                        precio = TxtMoneda4.Text

                        ' Under ModificaPrecio 2, a price below the suggested list price triggers
                        ' a message and resets the price box to the list price.
                        If ModificaPrecio = 2 Then
                            If precio < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(CStr(precioventalista))
                                TxtMoneda4.Focus()
                            End If
                        End If

                        ' The product's IVA rate decides the column for quantity times price: rate
                        ' 0 fills the exempt amount TxtMoneda5 and any other rate fills the taxed
                        ' amount TxtMoneda6. For example, 3 × 121 puts 363 in TxtMoneda6.
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(CStr(cantidad * precio))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(CStr(cantidad * precio))
                        End If

                    End If

                    'si el producto es distinto de normal
                    If TextBox19.Text.Trim = "NOR" Then

                        ' Status text "NOR" leaves both discount and commission editable. The
                        ' commission comes from the seller in TextBox7, and the discount comes
                        ' from the product's discount code.
                        TxtMoneda29.ReadOnly = False
                        TxtMoneda30.ReadOnly = False
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)

                        Dim coddesc As Long
                        coddesc = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

                        porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddesc, EmpCodigo)
                        TxtMoneda29.Text = porcen
                    Else
                        TxtMoneda29.ReadOnly = True

                        Dim codEstadoProducto As Decimal
                        Dim estadoProducto As String
                        ' Any other status locks the discount, and the status description is
                        ' looked up by its code. "OFERTA" takes the commission from the product,
                        ' locks the commission box and shows the discount.
                        codEstadoProducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
                        estadoProducto = funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codEstadoProducto, EmpCodigo)

                        If estadoProducto = "OFERTA" Then
                            TxtMoneda30.ReadOnly = True
                            comision = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            Dim coddesc As Long
                            coddesc = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddesc, EmpCodigo)
                            TxtMoneda29.Text = porcen
                        Else
                            ' For any remaining status, porcen is looked up but not shown, and
                            ' comision keeps whatever value it already held, which TxtMoneda30
                            ' then receives.
                            Dim coddesc As Long
                            coddesc = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddesc, EmpCodigo)
                        End If
                    End If
                    TxtMoneda30.Text = comision
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                    ' TxtMoneda31 shows the last stock quantity read for the branch, which stays 0
                    ' when no stock row exists.
                    TxtMoneda31.Text = CantidadSucursal
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                End If
            Else
                ' An unknown barcode clears the detail fields, shows a message and returns focus
                ' to the code box for another try.
                Call limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            ' Clearing the code box clears the rest of the detail entry fields as well.
            Call limpiarDetalle()
        End If

    End Sub


End Class
End Namespace
