' Builds and edits the detail lines of a manual pharmacy sale, which live in the detVentas table
' inside myDataSet and are shown in dgDetalle. agregarDetalle validates the entry boxes and then
' calls MakeDataSet. MakeDataSet splits the line into exempt or taxed amounts, overwrites the
' edited row or appends a new one, may add negative social-support discount lines, and ends with
' MakeTotales. CargarLinea reads row Linea into the boxes and sets EstadoDetalle to 2 to mark an
' edit; MakeDataSet sets both back to 0. The text of txtFocus acts as a signal that tells its
' GotFocus handler whether to add a line, clear the boxes or keep them.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

#Region "VARIABLES"

#End Region

#Region "FUNCIONES"

    ''' <summary>
    ''' Entry boxes are converted implicitly to Decimal, so each must hold a number: agregarDetalle
    ''' turns empty quantity and price into 0, but the other boxes read here are not checked.
    ''' lineaPedido is stored in LINEAPEDIDO, and social-support lines are only looked for when it
    ''' is 0.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)

        'Carga una Nueva Lineá en el DataSet.

        Dim cantidad As Decimal = TxtMoneda3.Text
        Dim precio As Decimal = TxtMoneda4.Text
        Dim descuento As Decimal
        Dim descuentoporcentaje As Decimal
        Dim porc As Decimal = TxtMoneda29.Text
        Dim porcaux As Decimal

        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim iva As Decimal
        Dim gravadaActual As Decimal = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim promCosto As Decimal = TxtMoneda28.Text
        Dim auxstockactual, auxstockanterior As Decimal

        Dim precionetolista As Decimal = TxtMoneda19.Text
        Dim precionetore As Decimal = TxtMoneda20.Text
        Dim precioapoyo As Decimal
        Dim precionetosre As Decimal
        Dim precioventa As Decimal
        Dim lineasApoyo As Long
        Dim precionetoval As Decimal = TxtMoneda21.Text
        Dim poriva2lis As Decimal = TxtMoneda22.Text
        Dim poriva2rea As Decimal = TxtMoneda23.Text
        Dim poriva As Decimal
        Dim cre As Decimal

        If CALCIVA = 1 Then

            ' When the Gravada box holds zero, the divisor and percentage come from TxtMoneda20
            ' and TxtMoneda19; otherwise from TxtMoneda23 and TxtMoneda22. When CALCIVA is not 1,
            ' TxtMoneda20 and TxtMoneda19 are always used.
            If TxtMoneda6.Text = 0 Then
                cre = precionetore
                poriva = precionetolista
            Else
                cre = poriva2rea
                poriva = poriva2lis
            End If

        Else
            cre = precionetore
            poriva = precionetolista
        End If

        porcaux = porc
        ' Capping at 100 keeps the per-unit discount from exceeding the price, so amounts never go
        ' negative from the percentage alone.
        If porcaux > 100 Then
            porcaux = 100
        End If

        ' descuento is per unit and descuentoporcentaje covers the whole line; for example 3 units
        ' at 1000 with 10% give 100 and 300.
        descuento = ((precio * porcaux / 100))
        descuentoporcentaje = (((cantidad * precio) * porcaux / 100))


        ' And binds tighter than Or, so this reads (Gravada box is zero and porc is not 100) or
        ' cre is 0. Sending cre = 0 here also keeps the division by cre in the other branch from
        ' dividing by zero.
        If TxtMoneda6.Text = 0 And Not porc = 100 Or cre = 0 Then

            ' This uses the capped porcaux, like descuento, PorDesc and Descuento. Example: 3 units
            ' at 1000 with porc 10 and canDecimales 0 gives 100 off per
            ' unit and exenta = 3 * 900 = 2700.
            exenta = System.Math.Round((cantidad * (precio - (System.Math.Round((((precio * porcaux) / 100)), canDecimales)))), canDecimales)
            gravada = 0
            iva = 0
            If precioventa = 0 Then
                precioventa = precio - descuento
            End If
        Else

            exenta = 0
            ' Same rounding as the exempt case, but the amount goes to gravada and tax is then
            ' worked out on the net unit price.
            gravada = System.Math.Round((cantidad * (precio - (System.Math.Round((((precio * porcaux) / 100)), canDecimales)))), canDecimales)
            If precioventa = 0 Then
                precioventa = precio - descuento
            End If
            ' The discounted unit price is divided by cre, and tax is taken on that. Example: 900
            ' / 1.1 = 818.18; with 3 units and poriva 10, iva = 3 * 818.18 * 10 / 100 = 245.45.
            precioventa = System.Math.Round(precioventa / cre, 2)
            iva = System.Math.Round(((cantidad * precioventa) * poriva) / 100, 2)
        End If

        'DETALLE DE VENTA
        If myDataSet.Tables.Contains("detVentas") = False Then
            ' The table is added to myDataSet only once, and agregarDetalle binds the grid to it
            ' by the name detVentas.
            myDataSet.Tables.Add(detVentas)
        End If
        ' Puts back the last cost read at the start into its box, because the row's UltimoCosto is
        ' taken from this box.
        TxtMoneda18.Text = ultimocosto

        ' The row's Exenta and Gravada columns are read back from these two boxes, so they must be
        ' set before the row is written.
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)


        If EstadoDetalle = 2 Then
            ' Linea is 1-based, so row Linea - 1 is the one CargarLinea loaded. Lin and
            ' CodProductoApoyo are left as they were.
            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = precioventa
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = iva
            detVentas.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1)("PorIva") = poriva
            detVentas.Rows(Linea - 1)("PorDesc") = porcaux
            detVentas.Rows(Linea - 1)("Descuento") = descuentoporcentaje

            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            detVentas.Rows(Linea - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Linea - 1)("LINEAPEDIDO") = lineaPedido

            ' agregarDetalle moves the cursor to this row after an edit.
            ultimaLinea = Linea - 1

            ' Ends edit mode, so the next call appends unless CargarLinea is run again.
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin is 1-based and the code assumes the new row lands at the end of Rows, at index
            ' NuevaFila - 1.
            Dim NuevaFila As Integer = detVentas.Rows.Count + 1
            Dim Fila As DataRow = detVentas.NewRow
            Fila.Item("Lin") = NuevaFila
            detVentas.Rows.Add(Fila)

            detVentas.Rows(NuevaFila - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(NuevaFila - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(NuevaFila - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(NuevaFila - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(NuevaFila - 1)("precioventaneto") = precioventa
            detVentas.Rows(NuevaFila - 1)("precioventalista") = precioventalista
            detVentas.Rows(NuevaFila - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(NuevaFila - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(NuevaFila - 1)("Iva") = iva
            detVentas.Rows(NuevaFila - 1)("PorIva") = poriva
            detVentas.Rows(NuevaFila - 1)("PorDesc") = porcaux
            detVentas.Rows(NuevaFila - 1)("Descuento") = descuentoporcentaje
            detVentas.Rows(NuevaFila - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(NuevaFila - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(NuevaFila - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(NuevaFila - 1)("Eliminado") = 0
            detVentas.Rows(NuevaFila - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(NuevaFila - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(NuevaFila - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(NuevaFila - 1)("LINEAPEDIDO") = lineaPedido

            ' For a new line agregarDetalle replaces this with the index of the last row.
            ultimaLinea = 0
        End If

        'La actualizacion del Stock no se hace real. Cuando se ejecuta la Palabra Grabar
        'En este punto... Por lo tanto si el Detalle agregado hace que sobregire el stock
        'a la hora de grabar se informara el mismo, y no podra concretarse la grabacion de TODA LA ABL.

        If cmdGrabar.Enabled And lineaPedido = 0 Then

            '  Apoyo Social
            Dim cant2 As Decimal = TxtMoneda3.Text
            ' The product key comes from the Tag of the code box. It must convert to Long, and it
            ' links any support lines to this product.
            Dim codProd As Long = TextBox9.Tag
            dr = sentVentas.ExisteApoyoSocial(TextBox9.Tag, TextBox5.Text, Val(TextBox2.Tag), txtNumSucursal.Tag)
            Dim cnt As Integer = 0

            Try
                If dr.HasRows Then
                    ' Removes support lines already tied to this product before the prompt, so
                    ' adding the product again does not double its discount. Answering No leaves
                    ' them removed.
                    detVentas.DefaultView.RowFilter = "CodProductoApoyo = " & codProd & " "
                    Dim n As Long

                    ' Each delete shrinks the view, so n is stepped back to keep deleting at index
                    ' 0. The For bound is fixed at the start, so the inner check exits once the
                    ' view is empty. Example with 2 matches: delete at 0, delete at 0, then 0 <=
                    ' -1 fails and the loop ends.
                    For n = 0 To detVentas.DefaultView.Count - 1
                        If n <= detVentas.DefaultView.Count - 1 Then
                            detVentas.DefaultView.Delete(n)
                            n = n - 1
                        Else
                            Exit For
                        End If
                    Next

                    ' Clears the filter so the table's default view, which the grid shows, lists
                    ' every row again.
                    detVentas.DefaultView.RowFilter = ""

                    Dim r As Long

                    If MsgBox("Este detalle tiene un descuento asignado para este paciente. Desea utilizarlo?", MsgBoxStyle.YesNo, "APOYO SOCIAL") = MsgBoxResult.Yes Then
                        codapoyo = 0
                        While dr.Read
                            ' cnt lets only the first support record returned by dr add lines;
                            ' later records are only read past.
                            If cnt = 0 Then
                                codapoyo = dr.Item("codapoyo")
                                dr1 = sentVentas.ApoyoSocialDetalle(codapoyo)
                                While dr1.Read
                                    r = detVentas.Rows.Count + 1

                                    Dim fila As DataRow = detVentas.NewRow
                                    fila.Item("Lin") = r
                                    detVentas.Rows.Add(fila)

                                    lineasApoyo += 1

                                    ' The form's entry boxes are used as scratch for each support
                                    ' line. agregarDetalle clears them with limpiarDetalle
                                    ' afterwards.
                                    TxtMoneda3.Text = 1
                                    TxtMoneda31.Text = 0
                                    TxtMoneda18.Text = 0

                                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)


                                    ' TxtMoneda35 passes values through TextoSQL one after
                                    ' another: cre is taken as 1, precioapoyo as the support price
                                    ' and poriva as 0.
                                    TxtMoneda35.Text = 1
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    cre = TxtMoneda35.Text
                                    TxtMoneda35.Text = dr1.Item("PRECIOVENTA")
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    precioapoyo = TxtMoneda35.Text
                                    TxtMoneda35.Text = 0
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    poriva = TxtMoneda35.Text
                                    ' The support price is rounded to whole units and negated, so
                                    ' the line lowers the total. For example, a PRECIOVENTA of 250
                                    ' gives a price of -250 and, with poriva 0, exenta = 1 * -250.
                                    TxtMoneda4.Text = (System.Math.Round(precioapoyo * cre, 0) * -1)

                                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                                    cantidad = TxtMoneda3.Text
                                    precio = TxtMoneda4.Text

                                    If poriva = 0 Then
                                        exenta = cantidad * precio
                                        gravada = 0
                                    Else
                                        exenta = 0
                                        gravada = cantidad * precio
                                    End If

                                    TxtMoneda5.TextoSQL(System.Math.Round(exenta, canDecimales))
                                    TxtMoneda6.TextoSQL(System.Math.Round(gravada, canDecimales))

                                    ' Support rows use the product data from the support detail,
                                    ' quantity 1 and no commission or percentage discount.
                                    ' CodProductoapoyo holds the parent product so the filter
                                    ' above can find them later.
                                    detVentas.Rows(r - 1)("CodProducto") = dr1.Item("CODPRODUCTOAPOYO")
                                    detVentas.Rows(r - 1)("Codigo") = dr1.Item("CODIGOBARRAAPOYO")
                                    detVentas.Rows(r - 1)("Descripcion") = dr1.Item("DESPRODUCTOAPOYO")
                                    detVentas.Rows(r - 1)("CodMoneda") = dr1.Item("CODMONEDAPRODUCTOAPOYO")
                                    detVentas.Rows(r - 1)("Cantidad") = TxtMoneda3.Text
                                    detVentas.Rows(r - 1)("precioventabruto") = TxtMoneda4.Text
                                    detVentas.Rows(r - 1)("precioventaneto") = precioapoyo * -1
                                    detVentas.Rows(r - 1)("precioventalista") = precioapoyo * -1
                                    detVentas.Rows(r - 1)("Costopromedio") = TxtMoneda31.Text
                                    detVentas.Rows(r - 1)("UltimoCosto") = TxtMoneda18.Text
                                    detVentas.Rows(r - 1)("PorIva") = poriva
                                    detVentas.Rows(r - 1)("PorDesc") = 0
                                    detVentas.Rows(r - 1)("Porcencomi") = 0
                                    detVentas.Rows(r - 1)("Descuento") = cantidad * precio
                                    detVentas.Rows(r - 1)("Exenta") = TxtMoneda5.Text
                                    detVentas.Rows(r - 1)("Gravada") = TxtMoneda6.Text
                                    detVentas.Rows(r - 1)("Iva") = 0
                                    detVentas.Rows(r - 1)("CodProductoapoyo") = codProd
                                    detVentas.Rows(r - 1)("DescuentoLinea") = 0
                                    detVentas.Rows(r - 1)("LINEAPEDIDO") = lineaPedido
                                End While
                                cnt = 1
                            End If
                            dr1.Close()
                        End While

                    End If

                End If
            Finally
                ' The outer reader is closed even if building rows fails; dr1 is closed inside the
                ' loop.
                dr.Close()
            End Try

        End If

        ' Totals are recalculated after the main line and any support lines are in the table.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Only the nine columns added here are shown; the other columns of detVentas stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dt As New DataGridTableStyle
        ' The style is applied only because MappingName matches the table name used as the grid's
        ' data source.
        dt.MappingName = "detVentas"
        dt.AlternatingBackColor = Color.LightGray
        dt.AllowSorting = False

        Dim Col As DataGridTextBoxColumn

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Lin"
        Col.HeaderText = ""
        Col.Width = 25
        dt.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Codigo"
        Col.HeaderText = "Codigo"
        Col.Width = 100
        dt.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Descripcion"
        Col.HeaderText = "Descripción"
        Col.Width = 220
        dt.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Cantidad"
        Col.HeaderText = "Cantidad"
        Col.Width = 70
        dt.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "DescuentoLinea"
        Col.HeaderText = "Desc.(%)"
        Col.Width = 70
        dt.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Porcencomi"
        Col.HeaderText = "Comis.(%)"
        Col.Width = 70
        dt.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Precioventabruto"
        Col.HeaderText = "Precio"
        Col.Width = 80
        dt.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Exenta"
        Col.HeaderText = "Exenta"
        Col.Width = 90
        dt.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Gravada"
        Col.HeaderText = "Gravada"
        Col.Width = 90
        dt.GridColumnStyles.Add(Col)

        dt.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True

        ' Clearing first lets this run on every agregarDetalle without adding a second style with
        ' the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dt)

    End Sub

    ''' <summary>
    ''' Used when a line has been stored, or when txtFocus asks for a fresh entry.
    ''' </summary>
    Public Sub agregarNuevoDetalle()

        '22-10-2009: Limpia los Textbox y setea el foco en el primero.

        limpiarDetalle()
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Linea must already hold the 1-based number of the row to edit. Setting EstadoDetalle to 2
    ''' makes the next MakeDataSet overwrite that row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Tag = detVentas.Rows(Linea - 1)("codproducto")
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        Dim cantidad As Decimal = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim precio As Decimal
        Dim concombo, descuento, descuentoporcentaje As Decimal
        Dim porc As Decimal = detVentas.Rows(Linea - 1)("DescuentoLinea")
        TxtMoneda29.Text = porc

        TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        ' codestado is looked up from the product key that was just loaded into the Tag.
        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

        TxtMoneda29.ReadOnly = False

        precio = detVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada")


        ' Totals are recalculated after the boxes are loaded from the row.
        MakeTotales()
        EstadoDetalle = 2

    End Sub

    Public Sub agregarDetalle()

        'Se encarga de VALIDAR la Carga en el Detalle... OJO! No inserta Filas.
        'Para ello se llama a la funcion MakeDataSet de esta clase.

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Empty quantity or price become 0 here so the checks below and the Decimal conversions in
        ' MakeDataSet do not fail on empty text.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0


        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            ' The nolimpia marker tells txtFocus_GotFocus to stop, so the entered values stay for
            ' correction.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub

        ElseIf TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Read before MakeDataSet, because MakeDataSet sets EstadoDetalle back to 0.
        Dim editando As Boolean = (EstadoDetalle = 2)
        MakeDataSet(0)
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detVentas")

        ' Once there is at least one line, the two group boxes are locked. With no rows the grid
        ' is unbound and its style removed.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()

        ' For a new line the cursor goes to the last row, which is the last support line when any
        ' were added. For an edit, MakeDataSet already set ultimaLinea.
        If Not editando Then
            ultimaLinea = detVentas.Rows.Count - 1
        End If

        Dim celda As New DataGridCell(ultimaLinea, 0)
        dgDetalle.CurrentCell = celda

    End Sub

#End Region

#Region "EVENTOS"

    ' Saca el foco al dgDetalle, al cambiar texto en txtFocus 
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' linea means a line was being entered: the marker changes to the clear request before the
        ' line is added. If validation set nolimpia, the handler stops so focus stays on the box
        ' that failed.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub

            TextBox9.Focus()
        End If

        ' Runs after a successful add, or when the clear request was set directly: it empties the
        ' entry boxes and returns to the code box.
        If txtFocus.Text = "agregarNuevoDetalle()" Then

            agregarNuevoDetalle()

            TextBox9.Focus()

        End If

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

#End Region

End Class
End Namespace
