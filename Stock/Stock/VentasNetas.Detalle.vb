' Builds and edits the sale's detail lines. agregarDetalle checks the code, quantity and price
' that were entered, then calls MakeDataSet. MakeDataSet works out the discount, net price, exempt
' or taxed amounts and tax from the entry fields, writes them into detVentas and calls
' MakeTotales. CargarLinea copies a stored row back into the fields and sets EstadoDetalle to 2,
' so the next save overwrites that row instead of appending one. The text of txtFocus acts as a
' signal that picks between saving a line, clearing the fields, or returning focus without
' clearing. Option Compare Text makes string comparisons here, such as the cmdGrabar caption test,
' case-insensitive.
Option Compare Text

Imports BD.BD
Imports System.Data.OleDb
Imports Funcion.Funcion
Imports BASEPLANA.FacturacionE
Imports VB = Microsoft.VisualBasic
Imports FnFE

Namespace stock
Partial Public Class VentasNetas

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the entry fields into one detVentas row. It relies on Linea, EstadoDetalle, CALCIVA,
    ''' CALCDESC and canDecimales already being set by the form, and any field whose text is not
    ''' numeric makes the CType conversions throw.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim canProducto As Decimal = CType(TxtMoneda3.Text, Decimal)

        ' Whole quantities pass this test: 3.00 - 3 = 0. A quantity of 2.5 does not, because
        ' Math.Round gives 2 and leaves 0.5.
        If canProducto - Math.Round(canProducto) = 0 Then
            TxtMoneda3.TxtMonedaDecimales = 0
        End If

        Dim precio, gravada, montoIva, iva, precioNeto, porcentajeDesc, montoDesc, descuento, Dec, ultcosto, exenta, gravadabruta, CONSTOPROMEDIO, exentabruta, divisorIva As Decimal

        ' The price must be read before TxtMoneda4 is overwritten with the net price below.
        ' preciobrutosiva keeps the undiscounted price for the precioventabruto column, while
        ' precio feeds the arithmetic.
        precio = CType(TxtMoneda4.Text, Decimal)
        preciobrutosiva = CType(TxtMoneda4.Text, Decimal)
        exentabruta = CType(TxtMoneda6.Text, Decimal)
        ultimocosto = CType(TxtMoneda18.Text, Decimal)
        CONSTOPROMEDIO = CType(TxtMoneda30.Text, Decimal)
        exenta = CType(TxtMoneda19.Text, Decimal)
        gravada = CType(TxtMoneda20.Text, Decimal)
        ultcosto = CType(TxtMoneda17.Text, Decimal)
        porcentajeDesc = CType(TxtMoneda21.Text, Decimal)
        Dec = CType(TxtMoneda22.Text, Decimal)
        iva = CType(TxtMoneda23.Text, Decimal)


        Dim PorIva As Decimal
        Dim PorDesc As Decimal

        ' With CALCIVA at 1, the exempt-customer lookup comes first, then a zero in TxtMoneda6
        ' picks the pair gravada/exenta over iva/Dec. Otherwise gravada/exenta is used, with a
        ' zero gravada replaced by 1 so the later division never divides by zero.
        If CALCIVA = 1 Then

            ' A customer flagged exempt gets a divisor of one and zero rate, whatever the product
            ' is.
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                divisorIva = 1
                PorIva = 0
            Else
                ' This is the same zero test that later routes the line into the exempt branch.
                If CType(TxtMoneda6.Text, Double) = 0 Then
                    divisorIva = gravada
                    PorIva = exenta

                Else
                    divisorIva = iva
                    PorIva = Dec

                End If

            End If
        Else
            ' An exempt customer's coefficient was set to 0 with its rate, so it divides by one.
            divisorIva = If(gravada = 0, 1, gravada)
            PorIva = exenta

        End If

        ' CALCDESC picks where the discount percentage comes from: the TxtMoneda17 value
        ' (ultcosto) when it is 1, TxtMoneda21 otherwise.
        If CALCDESC = 1 Then
            PorDesc = ultcosto
        Else
            PorDesc = porcentajeDesc
        End If

        ' The per-unit discount is the price times the percentage over 100, adjusted to
        ' canDecimales. For example, price 10000 at 10 gives 1000, and for 3 units descuento is
        ' 3000.
        montoDesc = sentFuncion.Ajuste(precio * PorDesc / 100, canDecimales)


        descuento = montoDesc * canProducto
        ' Obteniendo precio neto 
        precionetociva = precio - montoDesc
        ' The net price is adjusted to 2 decimals whatever canDecimales is. Writing it back into
        ' TxtMoneda4 is how it reaches the precioventanetoiva column.
        precionetociva = sentFuncion.Ajuste(precionetociva, 2)

        TxtMoneda4.Text = precionetociva

        ' Exempt branch: the taxed amounts and tax are zero. For 3 units at 10000 with a 1000
        ' discount, exentabruta = 30000 (rounded to a whole number) and exenta = 27000.
        If CType(TxtMoneda6.Text, Double) = 0 Then
            exentabruta = Math.Round(canProducto * precio, 0)
            exenta = sentFuncion.Ajuste(canProducto * (precio - montoDesc), canDecimales)
            gravada = 0
            montoIva = 0
            gravadabruta = 0

            If precioNeto = 0 Then
                precioNeto = precio - montoDesc
            End If

        Else
            ' Taxed branch: gravadabruta is the undiscounted total, and gravada is the discounted
            ' total adjusted to canDecimales.
            exentabruta = 0
            exenta = 0
            gravadabruta = canProducto * precio
            gravada = sentFuncion.Ajuste(canProducto * (precio - montoDesc), canDecimales)

            If precioNeto = 0 Then
                precioNeto = precio - montoDesc
            End If

            ' When TextBox11 holds 1, the net price is divided by divisorIva. For example, 11000
            ' with a divisor of 1.1 gives 10000.
            If TextBox11.Text = 1 Then
                precioNeto = sentFuncion.Ajuste(precioNeto / divisorIva, canDecimales)

                If precioNeto = 1 Then

                    ModuloCodigo = "PRECIO DE VENTA"

                    ' Only a user granted the "PRECIO DE VENTA" menu option gets the price, last
                    ' cost and average cost divided by divisorIva a further time, at 5 decimals.
                    If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) Then
                        precioNeto = sentFuncion.Ajuste(precioNeto / divisorIva, 5)
                        ultimocosto = sentFuncion.Ajuste(ultimocosto / divisorIva, 5)
                        CONSTOPROMEDIO = sentFuncion.Ajuste(CONSTOPROMEDIO / divisorIva, 5)
                    End If

                End If
            End If

            ' Tax is not adjusted here. For example, 3 units at a net 10000 with PorIva 10 gives
            ' 3000.
            montoIva = ((canProducto * precioNeto) * PorIva) / 100

        End If

        ' The table is added to myDataSet only once, since adding a table with the same name again
        ' would throw.
        If myDataSet.Tables.Contains("detVentas") = False Then

            myDataSet.Tables.Add(detVentas)
        End If

        ' The costs are written back because the row's UltimoCosto and Costopromedio columns are
        ' copied from these fields, and they must carry any division done above.
        TxtMoneda18.Text = ultimocosto
        TxtMoneda30.Text = CONSTOPROMEDIO

        ' The quantity, price, exempt and taxed fields are passed through TextoSQL before the row
        ' copies their Text values.
        TxtMoneda3.TextoSQL(CType(canProducto, String))
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(CType(exenta, String))
        TxtMoneda6.TextoSQL(CType(gravada, String))

        ' EstadoDetalle 2 means row Linea (counted from 1) is being edited, so it is overwritten
        ' in place. Afterwards ultimaLinea keeps its 0-based index for agregarDetalle to select,
        ' and Linea and EstadoDetalle are reset.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text

            detVentas.Rows(Linea - 1)("precioventabruto") = preciobrutosiva
            detVentas.Rows(Linea - 1)("precioventanetoiva") = TxtMoneda4.Text

            detVentas.Rows(Linea - 1)("precioventaneto") = precioNeto
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista

            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            ' Gravada receives the undiscounted gravadabruta and GravadaBruta the discounted field
            ' value. The grids show GravadaBruta under the header Gravada.
            detVentas.Rows(Linea - 1)("Gravada") = gravadabruta
            detVentas.Rows(Linea - 1)("GravadaBruta") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = montoIva

            detVentas.Rows(Linea - 1)("PorIva") = PorIva
            detVentas.Rows(Linea - 1)("PorDesc") = PorDesc

            detVentas.Rows(Linea - 1)("Descuento") = descuento

            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            ' The commission percentage, product code and currency are each fetched from PRODUCTOS
            ' with a separate lookup by the barcode in TextBox9.
            detVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("Exentabruta") = exentabruta

            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim myDataRow As DataRow
            Dim dr As Integer

            ' Add a new DataRow object.
            dr = detVentas.Rows.Count + 1
            myDataRow = detVentas.NewRow

            ' Lin is one more than the row count before the add, so it counts from 1, and dr - 1
            ' addresses the row just appended. With 4 rows, the new row gets Lin 5 at index 4.
            myDataRow("Lin") = dr
            detVentas.Rows.Add(myDataRow)
            detVentas.Rows(dr - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(dr - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(dr - 1)("Cantidad") = TxtMoneda3.Text

            detVentas.Rows(dr - 1)("precioventabruto") = preciobrutosiva
            detVentas.Rows(dr - 1)("precioventanetoiva") = TxtMoneda4.Text

            detVentas.Rows(dr - 1)("precioventaneto") = precioNeto
            detVentas.Rows(dr - 1)("precioventalista") = precioventalista

            detVentas.Rows(dr - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(dr - 1)("Gravada") = gravadabruta
            detVentas.Rows(dr - 1)("GravadaBruta") = TxtMoneda6.Text
            detVentas.Rows(dr - 1)("Iva") = montoIva

            detVentas.Rows(dr - 1)("PorIva") = PorIva
            detVentas.Rows(dr - 1)("PorDesc") = PorDesc

            detVentas.Rows(dr - 1)("Descuento") = descuento

            detVentas.Rows(dr - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(dr - 1)("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(dr - 1)("Eliminado") = 0

            detVentas.Rows(dr - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(dr - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(dr - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(dr - 1)("Exentabruta") = exentabruta

            ' Minus one tells agregarDetalle to select the last row.
            ultimaLinea = -1

        End If

        ' Totals are recomputed after every insert or overwrite.
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Grid layout for detVentas showing the undiscounted price and the Gravada column. Sorting is
    ''' off so displayed rows stay in table order, which the row index passed to CurrentCell in
    ''' agregarDetalle depends on.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim myDataGridTableStyle As DataGridTableStyle
        Dim myDataGridTextBoxColumn As DataGridTextBoxColumn

        myDataGridTableStyle = New DataGridTableStyle
        myDataGridTableStyle.MappingName = "detVentas"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        myDataGridTableStyle.AllowSorting = False

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Lin"
        myDataGridTextBoxColumn.HeaderText = ""
        myDataGridTextBoxColumn.Width = 25
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Codigo"
        myDataGridTextBoxColumn.HeaderText = "Codigo"
        myDataGridTextBoxColumn.Width = 90
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Descripcion"
        myDataGridTextBoxColumn.HeaderText = "Descripción"
        myDataGridTextBoxColumn.Width = 220
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Cantidad"
        myDataGridTextBoxColumn.HeaderText = "Cantidad"
        myDataGridTextBoxColumn.Width = 70
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Precioventabruto"
        myDataGridTextBoxColumn.HeaderText = "Precio"
        myDataGridTextBoxColumn.Width = 70
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Exenta"
        myDataGridTextBoxColumn.HeaderText = "Exenta"
        myDataGridTextBoxColumn.Width = 70
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Gravada"
        myDataGridTextBoxColumn.HeaderText = "Gravada"
        myDataGridTextBoxColumn.Width = 70
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTableStyle.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' Styles are cleared first because adding a second style with the same MappingName throws.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDataGridTableStyle)

    End Sub

    ''' <summary>
    ''' Unlike MakeDataStyle, this layout shows Precioventanetoiva as the price and GravadaBruta
    ''' under the Gravada header at width 90. The Exenta column becomes a ColorGrilla column only
    ''' while the cmdGrabar caption is "&amp;Grabar" or "&amp;GrabarMod.". agregarDetalle applies
    ''' this layout after each save.
    ''' </summary>
    Private Sub MakeDataStyleConColor()

        Dim myDataGridTableStyle As DataGridTableStyle
        Dim myDataGridTextBoxColumn As DataGridTextBoxColumn

        myDataGridTableStyle = New DataGridTableStyle
        myDataGridTableStyle.MappingName = "detVentas"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        myDataGridTableStyle.AllowSorting = False

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Lin"
        myDataGridTextBoxColumn.HeaderText = ""
        myDataGridTextBoxColumn.Width = 25
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Codigo"
        myDataGridTextBoxColumn.HeaderText = "Codigo"
        myDataGridTextBoxColumn.Width = 90
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Descripcion"
        myDataGridTextBoxColumn.HeaderText = "Descripción"
        myDataGridTextBoxColumn.Width = 220
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Cantidad"
        myDataGridTextBoxColumn.HeaderText = "Cantidad"
        myDataGridTextBoxColumn.Width = 70
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Precioventanetoiva"
        myDataGridTextBoxColumn.HeaderText = "Precio"
        myDataGridTextBoxColumn.Width = 70
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

            myDataGridTextBoxColumn = New ColorGrilla
            myDataGridTextBoxColumn.MappingName = "Exenta"
            myDataGridTextBoxColumn.HeaderText = "Exenta"
            myDataGridTextBoxColumn.Width = 70
            myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)
        Else

            myDataGridTextBoxColumn = New DataGridTextBoxColumn
            myDataGridTextBoxColumn.MappingName = "Exenta"
            myDataGridTextBoxColumn.HeaderText = "Exenta"
            myDataGridTextBoxColumn.Width = 70
            myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)
        End If


        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "GravadaBruta"
        myDataGridTextBoxColumn.HeaderText = "Gravada"
        myDataGridTextBoxColumn.Width = 90
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTableStyle.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDataGridTableStyle)

    End Sub

    ''' <summary>
    ''' Clears the entry fields through limpiarDetalle and puts the cursor on the code box, ready
    ''' for a fresh line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea must be the 1-based index of an existing row. The Gravada column it loads into
    ''' TxtMoneda6 holds the undiscounted gravadabruta. Setting EstadoDetalle to 2 makes the next
    ''' MakeDataSet overwrite this row.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        Dim ca As Decimal = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = ca
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim pre As Decimal = detVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = pre
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada")

        MakeTotales()

        EstadoDetalle = 2

    End Sub

    ''' <summary>
    ''' Validates the line, then stores it, reapplies the grid layout and selects the affected row.
    ''' Empty amounts become 0 so the conversions below cannot fail on empty text. A zero quantity
    ''' or price stops with a message and sets txtFocus to "nolimpia" so the focus handler keeps the
    ''' typed values.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If CType(TxtMoneda3.Text, Double) = 0 Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CType(TxtMoneda4.Text, Double) = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If


        MakeDataSet()
        MakeDataStyleConColor()
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        ' Once lines exist, GroupBox2 and GroupBox7 are disabled and TextBox2 becomes read-only;
        ' TextBox2's Tag is the customer code used in the exemption lookup. With no rows left, the
        ' grid is detached instead.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox2.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()

        ' After an append, the -1 becomes the last row's index (4 rows give 3). After an edit,
        ' ultimaLinea already holds the edited row.
        If ultimaLinea = -1 Then
            ultimaLinea = detVentas.Rows.Count - 1
        End If

        Dim aCell As DataGridCell
        aCell = New DataGridCell(ultimaLinea, 0)
        dgDetalle.CurrentCell = aCell

    End Sub

    ''' <summary>
    ''' "linea" triggers a save. The text is switched to "agregarNuevoDetalle()" before calling
    ''' agregarDetalle, so unless validation replaces it with "nolimpia", the second check also runs
    ''' and clears the fields for the next line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        ' This only runs when txtFocus gets focus already holding "nolimpia", since the save path
        ' exits early in that case. The text is not reset here.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If

    End Sub

End Class
End Namespace
