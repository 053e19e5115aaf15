' Builds and keeps the sale-line table detVentas that backs the dgDetalle grid of the manual sales
' form. agregarDetalle checks the entry fields and then calls MakeDataSet. MakeDataSet works out
' the exempt or taxed amount, the discount and the VAT, and then either overwrites the row that
' CargarLinea loaded (EstadoDetalle = 2, 1-based row number in Linea) or appends a new row. It may
' then append negative "apoyo social" rows for the patient before calling MakeTotales.
' MakeDataStyle reapplies the grid layout after each change. The Text of txtFocus works as a
' command ("linea", "agregarNuevoDetalle()", "nolimpia") that its GotFocus handler reads.
Imports Reportes.frmReportes
Imports System.Data.SqlClient
Imports SentVentas.Ventas
Imports SentProducto.Producto
Imports BD.Bd

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lineaPedido is stored in LINEAPEDIDO on every row written here; any nonzero value also skips
    ''' the apoyo social block.
    ''' </summary>
    Private Sub MakeDataSet(Optional lineaPedido As Integer = 0)

        Dim cantidad, precio, redondeo, totalSiniva, totalexenta, totalgravada As Decimal
        Dim totaliva, totalpedido, porsubtotaldescuento, descuento As Decimal
        Dim costopromedio As Decimal

        ' CDec throws on empty or non-numeric text. agregarDetalle only fills TxtMoneda3 and
        ' TxtMoneda4 with 0, so the other fields read here must already hold numbers. ultimocosto
        ' is a class field, not a local.
        cantidad = CDec(TxtMoneda3.Text)
        precio = CDec(TxtMoneda4.Text)
        redondeo = CDec(TxtMoneda29.Text)
        totalexenta = CDec(TxtMoneda6.Text)
        ultimocosto = CDec(TxtMoneda18.Text)
        costopromedio = CDec(TxtMoneda28.Text)
        Dim porciva, precioreferencia, precioapoyo As Decimal
        Dim porciva1, precioreferencia1, preciolista, porciva2, precioreferencia2 As Decimal

        porciva1 = CDec(TxtMoneda19.Text)
        precioreferencia1 = CDec(TxtMoneda20.Text)
        preciolista = CDec(TxtMoneda21.Text)
        porciva2 = CDec(TxtMoneda22.Text)
        precioreferencia2 = CDec(TxtMoneda23.Text)

        ' With CALCIVA = 1, the second reference/VAT pair (TxtMoneda22/23) is used only when the
        ' taxed field TxtMoneda6 is nonzero. In every other case the first pair (TxtMoneda19/20)
        ' is used.
        If Principal.CALCIVA = 1 Then
            If CDbl(TxtMoneda6.Text) = 0 Then
                precioreferencia = precioreferencia1
                porciva = porciva1
            Else
                precioreferencia = precioreferencia2
                porciva = porciva2
            End If
        Else
            precioreferencia = precioreferencia1
            porciva = porciva1
        End If

        ' TxtMoneda29 holds the line discount percent. The cap at 100 applies to
        ' porsubtotaldescuento and to the two values derived from it next.
        porsubtotaldescuento = redondeo
        If porsubtotaldescuento > 100 Then porsubtotaldescuento = 100
        ' totalSiniva is the discount per unit and descuento is the discount for the whole line.
        ' Example: precio 10000, 10%, cantidad 3 gives 1000 and 3000.
        totalSiniva = (precio * porsubtotaldescuento) / 100
        descuento = (cantidad * precio * porsubtotaldescuento) / 100

        ' A line counts as exempt when the taxed field is zero and the discount isn't 100%, or
        ' when the reference value is zero. The zero case also keeps the division below from ever
        ' running with precioreferencia = 0.
        If (CDbl(TxtMoneda6.Text) = 0 And redondeo <> 100) Or precioreferencia = 0 Then
            ' The per-unit discount is rounded to canDecimales before it is subtracted. Example
            ' with canDecimales 0: precio 10000, 10%, cantidad 3 gives 3 × (10000 − 1000) = 27000.
            totalexenta = CDec(Math.Round(cantidad * (precio - Math.Round((precio * redondeo) / 100, canDecimales)), canDecimales))
            totalgravada = 0
            totaliva = 0
            ' totalpedido is a fresh local that starts at 0, so this always sets it to the net
            ' unit price (precio minus the per-unit discount).
            If totalpedido = 0 Then
                totalpedido = precio - totalSiniva
            End If
        Else
            totalexenta = 0
            totalgravada = CDec(Math.Round(cantidad * (precio - Math.Round((precio * redondeo) / 100, canDecimales)), canDecimales))
            If totalpedido = 0 Then
                totalpedido = precio - totalSiniva
            End If
            ' The net unit price is divided by the reference value, and VAT is taken on that
            ' result. Example: net 9000, reference 1.1 gives 8181.82; with porciva 10 and cantidad
            ' 3, VAT = round(24545.46 × 10 / 100, 2) = 2454.55.
            totalpedido = CDec(Math.Round((totalpedido / precioreferencia), 2))
            totaliva = CDec(Math.Round(((cantidad * totalpedido) * porciva) / 100, 2))
        End If
        ' DataSet.Tables.Add rejects a table the set already holds, so the table is added only on
        ' the first line.
        If myDataSet.Tables.Contains("detVentas") = False Then

            myDataSet.Tables.Add(detVentas)

        End If

        ' The computed amounts are written back to the fields first, because the row assignments
        ' below read Exenta and Gravada from TxtMoneda5 and TxtMoneda6.
        TxtMoneda18.Text = CStr(ultimocosto)
        TxtMoneda5.TextoSQL(CStr(totalexenta))
        TxtMoneda6.TextoSQL(CStr(totalgravada))
        Dim Fila As DataRow
        Dim Nfila As Integer
        ' EstadoDetalle = 2 means CargarLinea loaded row Linea (1-based) for editing, so that row
        ' is overwritten in place.
        If EstadoDetalle = 2 Then

            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = CStr(TxtMoneda3.Text)
            detVentas.Rows(Linea - 1)("precioventabruto") = CStr(TxtMoneda4.Text)
            detVentas.Rows(Linea - 1)("precioventaneto") = totalpedido
            ' precioventalista is a class-level value that this method does not compute.
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista

            detVentas.Rows(Linea - 1)("Exenta") = CStr(TxtMoneda5.Text)
            detVentas.Rows(Linea - 1)("Gravada") = CStr(TxtMoneda6.Text)
            detVentas.Rows(Linea - 1)("Iva") = totaliva
            detVentas.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1)("PorIva") = porciva
            detVentas.Rows(Linea - 1)("PorDesc") = porsubtotaldescuento
            detVentas.Rows(Linea - 1)("Descuento") = descuento

            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            detVentas.Rows(Linea - 1)("Porcencomi") = CStr(TxtMoneda30.Text)
            ' The product and currency codes are looked up by the barcode in TextBox9 for company
            ' Principal.EmpCodigo. This happens on every save of a line.
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1)("LINEAPEDIDO") = lineaPedido

            ' ultimaLinea keeps the edited row's 0-based index so agregarDetalle can return the
            ' grid cursor to it. Linea and EstadoDetalle are reset so the next entry appends
            ' instead.
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin is the 1-based position (Rows.Count + 1), so the row just added sits at index
            ' Nfila − 1. Setting ultimaLinea to 0 below makes agregarDetalle move the cursor to
            ' the last row.
            Nfila = detVentas.Rows.Count + 1
            Fila = detVentas.NewRow
            Fila("Lin") = Nfila
            detVentas.Rows.Add(Fila)
            detVentas.Rows(Nfila - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Nfila - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Nfila - 1)("Cantidad") = CStr(TxtMoneda3.Text)
            detVentas.Rows(Nfila - 1)("precioventabruto") = CStr(TxtMoneda4.Text)
            detVentas.Rows(Nfila - 1)("precioventaneto") = totalpedido
            detVentas.Rows(Nfila - 1)("precioventalista") = precioventalista

            detVentas.Rows(Nfila - 1)("Exenta") = CStr(TxtMoneda5.Text)
            detVentas.Rows(Nfila - 1)("Gravada") = CStr(TxtMoneda6.Text)
            detVentas.Rows(Nfila - 1)("Iva") = totaliva
            detVentas.Rows(Nfila - 1)("PorIva") = porciva
            detVentas.Rows(Nfila - 1)("PorDesc") = porsubtotaldescuento
            detVentas.Rows(Nfila - 1)("Descuento") = descuento
            detVentas.Rows(Nfila - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Nfila - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Nfila - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Nfila - 1)("Eliminado") = 0
            detVentas.Rows(Nfila - 1)("Porcencomi") = CStr(TxtMoneda30.Text)
            detVentas.Rows(Nfila - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Nfila - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Nfila - 1)("LINEAPEDIDO") = lineaPedido
            ultimaLinea = 0
        End If
        'Apoyo social

        If cmdGrabar.Enabled = True And lineaPedido = 0 Then
            ' This block runs only while cmdGrabar is enabled and the line is not tied to a pedido
            ' (lineaPedido = 0).
            Dim cantidadApoyo As Decimal
            cantidadApoyo = CDec(TxtMoneda3.Text)
            Dim codprducto As Long
            Dim i As Long
            Dim j As Integer
            codprducto = CLng(TextBox9.Tag)
            'verifica si exite apoyo social para el paciente
            dr = sentVentas.ExisteApoyoSocial(CStr(TextBox9.Tag), TextBox5.Text, Val(TextBox2.Tag), CStr(txtNumSucursal.Tag))

            ' Apoyo rows already linked to this product through CodProductoApoyo are removed
            ' first, so re-entering or editing a product doesn't duplicate them. Ordinary rows
            ' have no CodProductoApoyo and don't match the filter.
            With detVentas.DefaultView
                .RowFilter = "CodProductoApoyo = " & codprducto & " "
                Dim registrosApoyo As Long = .Count - 1

                ' VB evaluates the To bound only once. Each delete shrinks the filtered view, so i
                ' is stepped back to stay on index 0, and the explicit comparison with the
                ' decremented count is what ends the loop. Example with two matches: delete,
                ' delete, then 0 <= −1 fails and the loop exits.
                For i = 0 To registrosApoyo
                    If i <= registrosApoyo Then
                        .Delete(i)
                        registrosApoyo = registrosApoyo - 1
                        i = i - 1
                    Else
                        Exit For
                    End If
                Next
                ' The filter is cleared so the grid shows every row again.
                .RowFilter = ""
            End With
            Dim existeApoyoSocial As Integer = 0

            ' Finally closes dr even when the user answers No or reading throws.
            Try
                If dr.HasRows Then
                    If MsgBox("Este detalle tiene un descuento asignado para este paciente. Desea utilizarlo?", MsgBoxStyle.YesNo, "APOYO SOCIAL") = vbYes Then
                        codapoyo = 0
                        While dr.Read
                            ' existeApoyoSocial becomes 1 after the first record, so only the
                            ' first apoyo returned is applied. Any later records are read and
                            ' skipped.
                            If existeApoyoSocial = 0 Then
                                codapoyo = dr("codapoyo")

                                dr1 = sentVentas.ApoyoSocialDetalle(CStr(codapoyo))
                                While dr1.Read
                                    ' i is reused here as the 1-based number of each new apoyo
                                    ' row, one row per detail record in dr1.
                                    i = detVentas.Rows.Count + 1
                                    Dim Fila2 As DataRow = detVentas.NewRow
                                    Fila2("Lin") = i
                                    detVentas.Rows.Add(Fila2)
                                    ' Each value passes through a TxtMoneda field and TextoSQL
                                    ' before CDec reads it back. The reference is set to 1 and the
                                    ' VAT percent to 0.
                                    TxtMoneda3.Text = 1
                                    TxtMoneda31.Text = 0
                                    TxtMoneda18.Text = 0
                                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                                    TxtMoneda35.Text = 1
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    precioreferencia = CDec(TxtMoneda35.Text)
                                    TxtMoneda35.Text = dr1("PRECIOVENTA")
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    precioapoyo = CDec(TxtMoneda35.Text)
                                    TxtMoneda35.Text = 0
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    porciva = CDec(TxtMoneda35.Text)
                                    ' The apoyo price is stored as a negative amount. Example:
                                    ' PRECIOVENTA 2500 with reference 1 gives precio −2500, and
                                    ' with cantidad 1 that is −2500 for both the exempt amount and
                                    ' Descuento.
                                    TxtMoneda4.Text = Math.Round(precioapoyo * precioreferencia, 0) * -1
                                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                                    cantidad = CDec(TxtMoneda3.Text)
                                    precio = CDec(TxtMoneda4.Text)
                                    ' porciva was just read from TxtMoneda35 after it was set to
                                    ' 0, so this picks the exempt split for apoyo rows.
                                    If porciva = 0 Then
                                        totalexenta = CDec(cantidad * precio)
                                        totalgravada = 0
                                    Else
                                        totalexenta = 0
                                        totalgravada = CDec(cantidad * precio)
                                    End If

                                    TxtMoneda5.TextoSQL(CStr(Math.Round(totalexenta, canDecimales)))
                                    TxtMoneda6.TextoSQL(CStr(Math.Round(totalgravada, canDecimales)))

                                    ' The product data comes from the apoyo product.
                                    ' CodProductoapoyo points back to the sold product, which is
                                    ' what the filter at the start of this block uses to remove
                                    ' these rows later.
                                    detVentas.Rows(i - 1)("CodProducto") = dr1("CODPRODUCTOAPOYO")
                                    detVentas.Rows(i - 1)("Codigo") = dr1("CODIGOBARRAAPOYO")
                                    detVentas.Rows(i - 1)("Descripcion") = dr1("DESPRODUCTOAPOYO")
                                    detVentas.Rows(i - 1)("CodMoneda") = dr1("CODMONEDAPRODUCTOAPOYO")
                                    detVentas.Rows(i - 1)("Cantidad") = CStr(TxtMoneda3.Text)
                                    detVentas.Rows(i - 1)("precioventabruto") = CStr(TxtMoneda4.Text)
                                    detVentas.Rows(i - 1)("precioventaneto") = precioapoyo * -1

                                    detVentas.Rows(i - 1)("precioventalista") = precioapoyo * -1
                                    detVentas.Rows(i - 1)("Costopromedio") = CStr(TxtMoneda31.Text)
                                    detVentas.Rows(i - 1)("UltimoCosto") = CStr(TxtMoneda18.Text)
                                    detVentas.Rows(i - 1)("PorIva") = porciva
                                    detVentas.Rows(i - 1)("PorDesc") = 0
                                    detVentas.Rows(i - 1)("Porcencomi") = 0
                                    detVentas.Rows(i - 1)("Descuento") = cantidad * precio
                                    detVentas.Rows(i - 1)("Exenta") = CStr(TxtMoneda5.Text)
                                    detVentas.Rows(i - 1)("Gravada") = CStr(TxtMoneda6.Text)
                                    detVentas.Rows(i - 1)("Iva") = 0
                                    detVentas.Rows(i - 1)("CodProductoapoyo") = codprducto
                                    detVentas.Rows(i - 1)("DescuentoLinea") = 0
                                    detVentas.Rows(i - 1)("LINEAPEDIDO") = lineaPedido
                                End While
                                'agrega los apoyos sociales
                                existeApoyoSocial = 1
                                ' apoyos holds each codapoyo only once; the Select check skips one
                                ' that is already recorded.
                                If apoyos.Select("CodApoyo = " & codapoyo).Length = 0 Then
                                    j = apoyos.Rows.Count + 1
                                    Dim Fila3 As DataRow = apoyos.NewRow
                                    apoyos.Rows.Add(Fila3)
                                    apoyos.Rows(j - 1)("CodApoyo") = codapoyo
                                End If
                                dr1.Close()
                            End If
                        End While
                    End If
                End If
            Finally
                dr.Close()
            End Try
        End If
        ' Totals are recalculated after all rows, apoyo rows included, have been written.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' The style applies only because its MappingName matches the table name "detVentas". Only the
    ''' columns added here are shown, so Iva, the costs and the codes stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TablaStyle As New DataGridTableStyle
        TablaStyle.MappingName = "detVentas"
        TablaStyle.AlternatingBackColor = Color.LightGray
        TablaStyle.AllowSorting = False

        Dim PlaceColumns As New DataGridTextBoxColumn
        ' This column shows the 1-based line number under a blank header.
        PlaceColumns.MappingName = "Lin"
        PlaceColumns.HeaderText = ""
        PlaceColumns.Width = 25
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        PlaceColumns = New DataGridTextBoxColumn
        PlaceColumns.MappingName = "Codigo"
        PlaceColumns.HeaderText = "Codigo"
        PlaceColumns.Width = 100
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        PlaceColumns = New DataGridTextBoxColumn
        PlaceColumns.MappingName = "Descripcion"
        PlaceColumns.HeaderText = "Descripción"
        PlaceColumns.Width = 220
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        PlaceColumns = New DataGridTextBoxColumn
        PlaceColumns.MappingName = "Cantidad"
        PlaceColumns.HeaderText = "Cantidad"
        PlaceColumns.Width = 70
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        PlaceColumns = New DataGridTextBoxColumn
        PlaceColumns.MappingName = "DescuentoLinea"
        PlaceColumns.HeaderText = "Desc.(%)"
        PlaceColumns.Width = 70
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        PlaceColumns = New DataGridTextBoxColumn
        PlaceColumns.MappingName = "Porcencomi"
        PlaceColumns.HeaderText = "Comis.(%)"
        PlaceColumns.Width = 70
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        PlaceColumns = New DataGridTextBoxColumn
        PlaceColumns.MappingName = "Precioventabruto"
        PlaceColumns.HeaderText = "Precio"
        PlaceColumns.Width = 80
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        PlaceColumns = New DataGridTextBoxColumn
        PlaceColumns.MappingName = "Exenta"
        PlaceColumns.HeaderText = "Exenta"
        PlaceColumns.Width = 90
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        PlaceColumns = New DataGridTextBoxColumn
        PlaceColumns.MappingName = "Gravada"
        PlaceColumns.HeaderText = "Gravada"
        PlaceColumns.Width = 90
        TablaStyle.GridColumnStyles.Add(PlaceColumns)

        TablaStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so lines change only through CargarLinea and a later
        ' agregarDetalle. TableStyles is cleared before adding because the collection rejects a
        ' second style with the same MappingName.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TablaStyle)
    End Sub

    ''' <summary>
    ''' The entry fields are cleared and focus goes back to the product code for the next line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea − 1 back into the entry fields. Linea must be a valid 1-based row number or
    ''' the indexer throws. Setting EstadoDetalle = 2 makes the next MakeDataSet overwrite this row
    ''' rather than append one.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Tag = detVentas.Rows(Linea - 1)("codproducto")
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        Dim cantidad As Decimal = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim precio As Decimal
        Dim redondeo As Decimal = detVentas.Rows(Linea - 1)("DescuentoLinea")
        TxtMoneda29.Text = redondeo
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        ' codestado is looked up from the product code kept in TextBox9.Tag.
        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)

        TxtMoneda29.ReadOnly = False

        precio = detVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada")
        MakeTotales()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Each failed check returns early. Setting txtFocus to "nolimpia" makes the GotFocus handler
    ''' leave the entry fields uncleared. Empty quantity or price becomes 0 and then fails the zero
    ''' check.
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
        If CDbl(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDbl(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' The row must be written before the style and binding are applied, so the grid shows the
        ' updated table.
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detVentas")

        ' Once the table has rows, GroupBox2 and GroupBox7 are disabled. An empty table is unbound
        ' from the grid instead.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()
        ' A value of 0 moves the cursor to the last row. This also happens after editing row 0,
        ' because its index is indistinguishable from the append marker.
        If ultimaLinea = 0 Then ultimaLinea = detVentas.Rows.Count - 1
        Dim celda As New DataGridCell(ultimaLinea, 0)
        dgDetalle.CurrentCell = celda
    End Sub

    ''' <summary>
    ''' With "linea", the text is first switched to "agregarNuevoDetalle()" and agregarDetalle runs.
    ''' A failed check rewrites it to "nolimpia" and the handler stops, leaving focus on the bad
    ''' field. Otherwise the text is unchanged, so the next If clears the entry for a new line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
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
        ' "nolimpia" only sends focus to the code box and keeps what was typed.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

End Class
End Namespace
