' Builds and edits the detail lines of a customer return, keeping them in the in-memory table
' detDevolucion that backs the dgDetalle grid. CargarDetalle loads the entry controls from one
' source row at a time, taken either from a remission read through sentDevolucion or from a copy
' of dtVenta, and then calls MakeDataSet. MakeDataSet reads those same controls, computes the
' exempt, taxed, VAT and discount amounts, and writes or overwrites one grid row. Because the
' entry controls are shared state between the loader, the calculator and LimpiarDetalle, each row
' must be loaded in full before MakeDataSet runs and cleared afterwards. MakeTable must create
' detDevolucion before any loading, and MakeDataStyle binds the grid's layout to it by table name.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports MetroFramework
Imports SentDevolucion
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class RemisionCliente
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button

    ''' <summary>
    ''' Supplies the data calls used here: DsRecorrerDetalleREME for the lines of a remission and
    ''' cantidad_devuelta for quantities already returned.
    ''' </summary>
    Dim sentDevolucion As Devolucion
    ''' <summary>
    ''' Table behind dgDetalle, created by MakeTable; CargarDetalle empties it before reloading, and
    ''' MakeDataSet appends rows to it or overwrites them.
    ''' </summary>
    Dim detDevolucion As DataTable
    ''' <summary>
    ''' Source rows for CargarDetalle when tipo is not 0; only a copy is walked, so clearing that
    ''' copy leaves these rows intact.
    ''' </summary>
    Dim dtVenta As DataTable
    ''' <summary>
    ''' When EstadoDetalle is 2, MakeDataSet overwrites the row at the 1-based position Linea
    ''' instead of appending, then resets both to 0; Candecimales is the decimal count used by every
    ''' rounding here.
    ''' </summary>
    Private Candecimales, Linea, EstadoDetalle As Integer
    ''' <summary>
    ''' canventa minus cantidadDevuelta is the balance that the price handler enforces;
    ''' precioventalista is copied into each row that MakeDataSet writes.
    ''' </summary>
    Private precioventalista, canventa, cantidadDevuelta As Decimal
    ''' <summary>
    ''' A value of 1 sends amounts to the exempt column and zeroes the coefficient and VAT rate in
    ''' MakeDataSet; it is set from each loaded row's CLIENTEEXENTO.
    ''' </summary>
    Dim ClienteExento As Integer
    ''' <summary>
    ''' Recomputes the line amount when the price loses focus, but only while cmdGrabar is enabled
    ''' and both quantity and price hold text. With canventa 10 and cantidadDevuelta 4, a quantity
    ''' of 7 exceeds the balance of 6, so the message is shown, the quantity is reset to 6 and
    ''' nothing is recomputed. A quantity of 5 at price 2000 with Candecimales 0 gives 10000, which
    ''' goes to the exempt box when the customer is exempt or TxtMoneda19 is 0, and to the taxed box
    ''' otherwise.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then Exit Sub
        If TxtMoneda4.Text = "" Then Exit Sub

        If cmdGrabar.Enabled Then
            Dim precio As Decimal


            ' The balance check applies only while a positive balance remains; at zero or below,
            ' any quantity passes.
            If (canventa - cantidadDevuelta) > 0 Then
                If CDec(TxtMoneda3.Text) > CDec(canventa - cantidadDevuelta) Then _
                Mensaje("La cantidad ingresada es mayor al saldo", WinPopup1) : TxtMoneda3.TextoSQL(canventa - cantidadDevuelta) : Exit Sub
            End If

            precio = CDec(TxtMoneda4.Text)

            If ClienteExento <> 1 Then
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Round(CDec(TxtMoneda3.Text) * precio, Candecimales))
                    ' The box that does not receive the amount is set to the text "0", which
                    ' MakeDataSet later tests to choose its exempt branch.
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Round(CDec(TxtMoneda3.Text) * precio, Candecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Round(CDec(TxtMoneda3.Text) * precio, Candecimales))
                TxtMoneda6.Text = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the whole detail. With tipo 0 it reads the remission numbered in TextBox1, using the
    ''' remitted quantity and PRECIOBRUTO; otherwise it walks a copy of dtVenta and loads only what
    ''' can still be returned. Each row passes through the entry controls, becomes a grid row in
    ''' MakeDataSet and is then cleared.
    ''' </summary>
    Public Sub CargarDetalle(ByVal tipo As Byte)
        Dim tbl As DataTable
        Dim i As Integer
        Dim precio, cantidad As Decimal

        ' Starts from empty entry boxes so that leftovers of a previous edit cannot leak into the
        ' first loaded row.
        LimpiarDetalle()

        If tipo = 0 Then
            tbl = sentDevolucion.DsRecorrerDetalleREME(Val(TextBox1.Text))
        Else
            tbl = dtVenta.Copy
        End If
        ' The rows are cleared rather than the table replaced, which keeps the columns from
        ' MakeTable and the table name that the grid style maps to.
        detDevolucion.Rows.Clear()
        Try
            If tipo = 0 Then
                For i = 0 To tbl.Rows.Count - 1
                    TextBox9.Tag = tbl.Rows(i)("CODPRODUCTO")
                    TextBox9.Text = tbl.Rows(i)("CODIGOBARRA")
                    TextBox10.Text = tbl.Rows(i)("DESPRODUCTO")
                    TextBox10.Tag = tbl.Rows(i)("CODMONEDA")
                    ClienteExento = tbl.Rows(i)("CLIENTEEXENTO")
                    ' Both are called only after TextBox10.Tag holds this row's currency code, so
                    ' each row goes through them with its own code.
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    TxtMoneda19.TextoSQL(tbl.Rows(i)("IVA"))
                    TxtMoneda20.TextoSQL(tbl.Rows(i)("COHEFICIENTE"))
                    cantidad = CDec(tbl.Rows(i)("CANTIDADREMITIDA"))
                    TxtMoneda3.TextoSQL(cantidad)
                    precio = CDec(tbl.Rows(i)("PRECIOBRUTO"))

                    TxtMoneda4.TextoSQL(precio)

                    TxtMoneda18.TextoSQL(CDec(tbl.Rows(i)("COSTOULTIMO")))
                    TxtMoneda21.TextoSQL(CDec(tbl.Rows(i)("DESC")))

                    ' Remission lines carry no list price, so these rows store 0 in
                    ' Precioventalista.
                    precioventalista = 0

                    TxtMoneda14.TextoSQL(CDec(tbl.Rows(i)("COSTOPROMEDIO")))

                    ' Pre-splits the line total between the exempt and taxed boxes; the "0" left
                    ' in TxtMoneda6 is what makes MakeDataSet treat the line as exempt, and
                    ' MakeDataSet then recomputes both boxes.
                    If ClienteExento <> 1 Then
                        If tbl.Rows(i)("IVA") = 0 Then
                            TxtMoneda5.TextoSQL(CDec(precio * cantidad))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(CDec(precio * cantidad))
                        End If
                    Else
                        TxtMoneda5.TextoSQL(CDec(precio * cantidad))
                        TxtMoneda6.Text = 0
                    End If
                    ' Appends a row, unless EstadoDetalle is still 2, in which case row Linea is
                    ' overwritten instead.
                    MakeDataSet()
                    LimpiarDetalle()
                Next
            Else
                For i = 0 To tbl.Rows.Count - 1
                    ' The remaining quantity is the invoiced CANTIDAD minus what cantidad_devuelta
                    ' reports for the invoice in TextBox7.Tag and this product. If 10 were sold
                    ' and 4 returned, a line of 6 is loaded; if all 10 were returned, the product
                    ' is skipped.
                    If CDec(tbl.Rows(i)("CANTIDAD")) - sentDevolucion.cantidad_devuelta(TextBox7.Tag, tbl.Rows(i)("CODPRODUCTO")) > 0 Then
                        TextBox9.Tag = tbl.Rows(i)("CODPRODUCTO")
                        TextBox9.Text = tbl.Rows(i)("CODIGOBARRA")
                        TextBox10.Text = tbl.Rows(i)("DESPRODUCTO")
                        TextBox10.Tag = tbl.Rows(i)("CODMONEDA")
                        ClienteExento = tbl.Rows(i)("CLIENTEEXENTO")
                        DecimalCotizacionProducto()
                        CotizacionMonedaProducto()

                        TxtMoneda19.TextoSQL(tbl.Rows(i)("IVA"))
                        TxtMoneda20.TextoSQL(tbl.Rows(i)("COHEFICIENTE"))
                        cantidad = CDec(tbl.Rows(i)("CANTIDAD")) - sentDevolucion.cantidad_devuelta(TextBox7.Tag, tbl.Rows(i)("CODPRODUCTO"))
                        TxtMoneda3.TextoSQL(cantidad)
                        precio = CDec(tbl.Rows(i)("PRECIOVENTABRUTO"))

                        TxtMoneda4.TextoSQL(precio)

                        TxtMoneda18.TextoSQL(CDec(tbl.Rows(i)("COSTOULTIMO")))
                        TxtMoneda21.TextoSQL(CDec(tbl.Rows(i)("DESC")))

                        precioventalista = CDec(tbl.Rows(i)("PRECIOVENTALISTA"))

                        TxtMoneda14.TextoSQL(CDec(tbl.Rows(i)("COSTOPROMEDIO")))

                        If ClienteExento <> 1 Then
                            If tbl.Rows(i)("IVA") = 0 Then
                                TxtMoneda5.TextoSQL(CDec(precio * cantidad))
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(CDec(precio * cantidad))
                            End If
                        Else
                            TxtMoneda5.TextoSQL(CDec(precio * cantidad))
                            TxtMoneda6.Text = 0
                        End If

                        MakeDataSet()
                    End If
                    LimpiarDetalle()
                Next
                ' Nothing is left to return, so the invoice selection is reset. Exit Sub still
                ' runs the Finally block, which unbinds the grid, but it skips the focus step at
                ' the end.
                If detDevolucion.Rows.Count = 0 Then
                    Mensaje("La Factura ya fue completamente devuelta", WinPopup1)
                    TextBox7.Tag = 0
                    TextBox7.Text = ""
                    TextBox7.Focus()
                    Exit Sub
                End If
            End If
        Finally
            ' Empties the local table, which is either the remission result or the copy, so
            ' dtVenta keeps its rows.
            tbl.Rows.Clear()

            MakeDataStyle()

            Try
                ' A nonzero count counts as True; the current cell is moved to the last loaded
                ' row.
                If detDevolucion.Rows.Count Then
                    dgDetalle.DataSource = detDevolucion
                    Dim dr As Integer = detDevolucion.Rows.Count - 1
                    Dim ds As System.Windows.Forms.DataGridCell = New System.Windows.Forms.DataGridCell(dr, 0)
                    dgDetalle.CurrentCell = ds
                Else
                    ' With no rows, the grid is unbound and its styles are dropped, which leaves
                    ' it blank.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

        If tipo = 0 Then
            Me.cmdNuevo.Focus()
        Else
            TextBox17.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Defines the 20 columns of detDevolucion. The name must stay "detDevolucion" because
    ''' MakeDataStyle maps its style by that name. Quantities, prices, amounts and percentages are
    ''' String columns, so decimals are stored as text; only Lin, CodProducto, CodLinea, CodMoneda
    ''' and Eliminado are numeric. The table's column order follows the order of the Add calls, not
    ''' the order of declaration.
    ''' </summary>
    Private Sub MakeTable()

        detDevolucion = New DataTable("detDevolucion")
        Dim col0 As New DataColumn("Lin", GetType(Int64))
        Dim col1 As New DataColumn("Codigo", GetType(String))
        Dim col2 As New DataColumn("CodProducto", GetType(Int64))
        Dim col3 As New DataColumn("CodLinea", GetType(Int64))
        Dim col4 As New DataColumn("Descripcion", GetType(String))
        Dim col5 As New DataColumn("Cantidad", GetType(String))
        Dim col6 As New DataColumn("Exenta", GetType(String))
        Dim col7 As New DataColumn("Gravada", GetType(String))
        Dim col8 As New DataColumn("Iva", GetType(String))
        Dim col9 As New DataColumn("PorIva", GetType(String))
        Dim col10 As New DataColumn("PorDesc", GetType(String))
        Dim col11 As New DataColumn("Descuento", GetType(String))
        Dim col11A As New DataColumn("Eliminado", GetType(Int16))
        Dim col12 As New DataColumn("UltimoCosto", GetType(String))
        Dim col13 As New DataColumn("CodMoneda", GetType(Int64))
        Dim col14 As New DataColumn("Precioventabruto", GetType(String))
        Dim col15 As New DataColumn("Precioventaneto", GetType(String))
        Dim col16 As New DataColumn("Precioventalista", GetType(String))
        Dim col17 As New DataColumn("Costopromedio", GetType(String))
        Dim col18 As New DataColumn("Porcencomi", GetType(String))

        detDevolucion.Columns.Add(col0)
        detDevolucion.Columns.Add(col1)
        detDevolucion.Columns.Add(col4)
        detDevolucion.Columns.Add(col5)
        detDevolucion.Columns.Add(col14)
        detDevolucion.Columns.Add(col15)
        detDevolucion.Columns.Add(col16)
        detDevolucion.Columns.Add(col6)
        detDevolucion.Columns.Add(col7)
        detDevolucion.Columns.Add(col11A)
        detDevolucion.Columns.Add(col2)
        detDevolucion.Columns.Add(col3)
        detDevolucion.Columns.Add(col8)
        detDevolucion.Columns.Add(col9)
        detDevolucion.Columns.Add(col10)
        detDevolucion.Columns.Add(col17)
        detDevolucion.Columns.Add(col12)
        detDevolucion.Columns.Add(col11)
        detDevolucion.Columns.Add(col13)
        detDevolucion.Columns.Add(col18)
    End Sub
    ''' <summary>
    ''' Turns the entry controls into one detail row: it picks the rates, computes the amounts,
    ''' writes them back to TxtMoneda5 and TxtMoneda6, stores the row, and refreshes totals through
    ''' MakeTotales. For example, with Candecimales 0, quantity 3, price 1000 and discount 10, the
    ''' unit discount rounds to 100, the line amount is 3 times 900, or 2700, and Descuento is 300.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim PrecioTotal, CantTotal, ExentaNeto, GravadaNeto, IvaNeto, Porciva, PorcDesc, PrecioNET, PrecioTotalDescontado As Decimal
        Dim UltimoCosto, CostoPromedio, DescLista, Porcomi As Decimal
        Dim iva_aux, precioventabruto_aux, Coheficiente As Decimal
        CantTotal = CDec(TxtMoneda3.Text)
        PrecioTotal = CDec(TxtMoneda4.Text)

        iva_aux = CDec(TxtMoneda19.Text)
        PorcDesc = CDec(TxtMoneda22.Text)
        precioventabruto_aux = CDec(TxtMoneda20.Text)
        Porcomi = CDec(TxtMoneda23.Text)

        Dim Ultimo_costo As Decimal = CDec(TxtMoneda17.Text)
        DescLista = CDec(TxtMoneda21.Text)

        ' Exempt customers get a zero coefficient and rate. Otherwise, when CALCIVA is 1 and the
        ' line is taxed, the coefficient comes from TxtMoneda23 and the rate from TxtMoneda22; in
        ' every other case they come from TxtMoneda20 and TxtMoneda19.
        If ClienteExento <> 1 Then
            If CDbl(CALCIVA) = 1 Then
                If TxtMoneda6.Text = "0" Then
                    Coheficiente = precioventabruto_aux
                    Porciva = iva_aux
                Else
                    Coheficiente = Porcomi
                    Porciva = PorcDesc
                End If
            Else
                Coheficiente = precioventabruto_aux
                Porciva = iva_aux
            End If
        Else '--Cliente exento
            Coheficiente = 0
            Porciva = 0
        End If

        ' PorcDesc is overwritten here, so the TxtMoneda22 value read earlier survives only as
        ' Porciva. CALCDESC 1 takes the discount from TxtMoneda17, and any other value takes it
        ' from TxtMoneda21.
        If CDbl(CALCDESC) = 1 Then
            PorcDesc = Ultimo_costo
        Else
            PorcDesc = DescLista
        End If

        PrecioNET = PrecioTotal - ((PrecioTotal * PorcDesc) / 100)
        PrecioTotalDescontado = Round((CantTotal * PrecioTotal * PorcDesc) / 100, Candecimales)


        ' The exempt branch runs only when TxtMoneda6 holds exactly "0"; any other text, including
        ' the empty text that LimpiarDetalle leaves, takes the taxed branch.
        If TxtMoneda6.Text = "0" Then
            ExentaNeto = Round(CantTotal * (PrecioTotal - Round((PrecioTotal * PorcDesc) / 100, Candecimales)), Candecimales)
            GravadaNeto = 0
            IvaNeto = 0
        Else
            ExentaNeto = 0
            GravadaNeto = Round(CantTotal * (PrecioTotal - Round((PrecioTotal * PorcDesc) / 100, Candecimales)), Candecimales)

            ' The division is skipped for exempt customers, whose coefficient was set to 0 above.
            ' Continuing the example with a coefficient of 1.1 and a rate of 10, 900 divided by
            ' 1.1 is about 818.18, and Iva is about 245.45, stored unrounded.
            If ClienteExento <> 1 Then
                PrecioNET = PrecioNET / Coheficiente
            End If

            IvaNeto = (CantTotal * PrecioNET * Porciva) / 100
        End If

        PrecioNET = Round(PrecioNET, Candecimales)

        ' Empty cost boxes become "0" because the next lines convert their text to Decimal, and an
        ' empty string would fail.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda14.Text = "" Then TxtMoneda14.Text = "0"

        UltimoCosto = TxtMoneda18.Text
        CostoPromedio = TxtMoneda14.Text

        ' Costs are converted only when TextBox10.Tag differs from TextBox6.Tag and TextBox7 is
        ' empty: each cost is multiplied by TxtMoneda15 and divided by TxtMoneda1, so 5 times 7000
        ' over 1 gives 35000. The boxes are overwritten, so the row stores the converted figures.
        If TextBox10.Tag <> TextBox6.Tag And TextBox7.Text.Length = 0 Then
            Dim Cotizacionproducto As Decimal = TxtMoneda15.Text
            Dim Cotizacionprincipal As Decimal = TxtMoneda1.Text
            TxtMoneda18.TextoSQL(Round((UltimoCosto * Cotizacionproducto) / Cotizacionprincipal, Candecimales))
            TxtMoneda14.TextoSQL(Round((CostoPromedio * Cotizacionproducto) / Cotizacionprincipal, Candecimales))
        End If

        ' Replaces the pre-split totals with the discounted amounts, so the row stores net
        ' figures.
        TxtMoneda5.TextoSQL(ExentaNeto)
        TxtMoneda6.TextoSQL(GravadaNeto)

        ' Linea is 1-based, hence Linea - 1; resetting both values afterwards makes the next call
        ' append again.
        If EstadoDetalle = 2 Then
            detDevolucion.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            ' Column lookup ignores case, so "precioventabruto" reaches the Precioventabruto
            ' column.
            detDevolucion.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1)("precioventaneto") = PrecioNET
            detDevolucion.Rows(Linea - 1)("precioventalista") = precioventalista
            detDevolucion.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Linea - 1)("Iva") = IvaNeto
            detDevolucion.Rows(Linea - 1)("PorIva") = Porciva
            detDevolucion.Rows(Linea - 1)("PorDesc") = PorcDesc
            detDevolucion.Rows(Linea - 1)("Descuento") = PrecioTotalDescontado
            detDevolucion.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1)("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Linea - 1)("Eliminado") = 0
            ' The value comes from Principal.funcion.Validar_Tabla, which is passed the
            ' PORCENCOMI, PRODUCTOS and CODIGOBARRA names, the code in TextBox9 and EmpCodigo.
            detDevolucion.Rows(Linea - 1)("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1)("CodMoneda") = TextBox10.Tag
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim newFila As DataRow
            ' Lin is the row count plus one, and the new row is added at the end, which is why
            ' currentRow - 1 addresses it.
            Dim currentRow As Integer = detDevolucion.Rows.Count + 1
            newFila = detDevolucion.NewRow
            newFila("Lin") = currentRow
            detDevolucion.Rows.Add(newFila)

            detDevolucion.Rows(currentRow - 1)("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(currentRow - 1)("Codigo") = TextBox9.Text
            detDevolucion.Rows(currentRow - 1)("Descripcion") = TextBox10.Text
            detDevolucion.Rows(currentRow - 1)("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(currentRow - 1)("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(currentRow - 1)("precioventaneto") = PrecioNET
            detDevolucion.Rows(currentRow - 1)("precioventalista") = precioventalista
            detDevolucion.Rows(currentRow - 1)("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(currentRow - 1)("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(currentRow - 1)("Iva") = IvaNeto
            detDevolucion.Rows(currentRow - 1)("PorIva") = Porciva
            detDevolucion.Rows(currentRow - 1)("PorDesc") = PorcDesc
            detDevolucion.Rows(currentRow - 1)("Descuento") = PrecioTotalDescontado
            detDevolucion.Rows(currentRow - 1)("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(currentRow - 1)("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(currentRow - 1)("Eliminado") = 0
            detDevolucion.Rows(currentRow - 1)("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(currentRow - 1)("CodMoneda") = TextBox10.Tag
        End If
        MakeTotales()

    End Sub
    'Estilo para la Grilla del Detalle

    Private Sub MakeDataStyle()
        ' Shows 7 of detDevolucion's 20 columns in a read-only grid; MappingName must equal the
        ' table name set in MakeTable for the style to apply.
        Dim TsDetalle As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn

        With TsDetalle
            .MappingName = "detDevolucion"
            .AlternatingBackColor = Color.LightGray
            .AllowSorting = False
        End With
        '0 LIN
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Lin"
            .HeaderText = "N°"
            .Width = 25
        End With
        TsDetalle.GridColumnStyles.Add(TextCol)

        '1 CODIGO ART
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Codigo"
            .HeaderText = "Producto"
            .Width = 150
        End With
        TsDetalle.GridColumnStyles.Add(TextCol)

        '2 DESCRIPCION DEL PRODUCTO
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Descripcion"
            .HeaderText = ""
            ' The description column takes the form width minus 745, so it widens with the form on
            ' each reload.
            .Width = Me.Width - 745
        End With
        TsDetalle.GridColumnStyles.Add(TextCol)


        '3 CANTIDAD
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Cantidad"
            .HeaderText = "Cantidad"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        TsDetalle.GridColumnStyles.Add(TextCol)

        '9 PRECIO VENTA
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Precioventabruto"
            .HeaderText = "Precio"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        TsDetalle.GridColumnStyles.Add(TextCol)

        '9 MONTO EXENTA VENTA
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Exenta"
            .HeaderText = "Exenta"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        TsDetalle.GridColumnStyles.Add(TextCol)

        '10 MONTO GRAVADA DE VENTA
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Gravada"
            .HeaderText = "Gravada"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        TsDetalle.GridColumnStyles.Add(TextCol)

        TsDetalle.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' Clearing first means that repeated calls from CargarDetalle replace the style instead of
        ' adding a second one with the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TsDetalle)
    End Sub
    'actualiza detalle
    Sub agregarNuevoDetalle()
        ' Clears the entry boxes and puts the cursor in TextBox9 so that a new line can be typed.
        LimpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the text of the code, description, quantity, price and the two amount boxes;
    ''' tags, rates and costs keep their last values until the next row overwrites them.
    ''' </summary>
    Private Sub LimpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
    End Sub
End Class
End Namespace
