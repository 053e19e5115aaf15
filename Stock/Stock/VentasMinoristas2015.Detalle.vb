' Turns the product line typed into the sale form into a row of the detVentas table, and keeps
' that table, its grid and the packaging rows in dtEnvase consistent. agregarDetalle validates the
' inputs, MakeDataSet works out the discount, exempt or taxed amount, VAT and converted costs and
' writes the row, then MakeDataStyle rebuilds the grid and limpiarDetalle clears the inputs.
' CargarLinea loads row Linea back into the inputs and sets EstadoDetalle to 2, so the next
' MakeDataSet overwrites that row instead of appending one. EliminarDetalle deletes one line or
' all of them and renumbers Lin in both tables. CargaFacturaCobrar fills the collection detail
' from the invoice's instalments.
Imports Funcion
Imports Stock.ClaseLocal
Imports Stock.Extensiones
Imports BD

Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every box converted with CType below must hold a number when this runs. The row written is
    ''' Linea - 1 when EstadoDetalle is 2, otherwise a new row appended at the end, and totals are
    ''' recomputed at the end.
    ''' </summary>
    Private Sub MakeDataSet()
        'Convertir todos los enteros en decimal
        Dim M2 As Decimal = CType(TxtMoneda35.Text, Decimal)
        Dim mce As Decimal = CType(TxtMoneda35.Tag, Decimal)
        Dim M3 As Decimal = CType(TxtMoneda3.Text, Decimal)
        ' A positive minimum quantity overrides the typed quantity with minimum times the
        ' per-package amount kept in TxtMoneda35.Tag, e.g. 3 x 12 = 36.
        If M2 > 0 Then M3 = M2 * mce

        Dim M4 As Decimal = CType(TxtMoneda4.Text, Decimal)
        Dim M5 As Decimal
        Dim M6 As Decimal
        Dim M7 As Decimal
        Dim M8 As Decimal
        Dim M9 As Decimal
        Dim M10 As Decimal
        Dim M11 As Decimal
        Dim M13 As Decimal
        'Variables Agregadas
        Dim PEx As Decimal
        PEx = CType(TxtMoneda19.Text, Decimal)
        Dim PGr As Decimal
        PGr = CType(TxtMoneda22.Text, Decimal)
        Dim PExTrib As Decimal
        PExTrib = CType(TxtMoneda20.Text, Decimal)
        Dim PGrTrib As Decimal
        PGrTrib = CType(TxtMoneda23.Text, Decimal)
        Dim Pventalista As Decimal
        Pventalista = CType(TxtMoneda17.Text, Decimal)
        Dim Ppromociona As Decimal
        Ppromociona = CType(TxtMoneda21.Text, Decimal)
        Dim PorcEx As Decimal
        Dim PorcGr As Decimal
        Dim PorcDesc As Decimal
        ' PorcEx is later used as a divisor of the net price and PorcGr as the VAT percent. For a
        ' non-exempt client with CALCIVA = 1, a gravada box of exactly "0" picks the exempt pair
        ' and anything else picks the taxed pair. Any other CALCIVA value always takes the exempt
        ' pair, and an exempt client gets 0 for both.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    PorcEx = PExTrib
                    PorcGr = PEx
                Else
                    PorcEx = PGrTrib
                    PorcGr = PGr
                End If
            Else
                PorcEx = PExTrib
                PorcGr = PEx
            End If
        Else
            PorcEx = 0
            PorcGr = 0
        End If

        ' The discount percent comes from TxtMoneda17 when CALCDESC is 1, and from TxtMoneda21 for
        ' any other value.
        If CALCDESC = 1 Then
            PorcDesc = Pventalista
        Else
            PorcDesc = Ppromociona
        End If

        ' Example: price 100, discount 10 %, quantity 3 gives unit discount 10, total discount 30
        ' (rounded to canDecimales) and net unit price 90.
        M9 = (M4 * PorcDesc) / 100     'Calculo el Descuento Unitario
        M10 = Math.Round((((M3 * M4) * PorcDesc) / 100), canDecimales) 'Calculo el Descuento Total!
        M11 = M4 - M9          'Precio Unitario Neto

        ' TxtMoneda6 still holds the user's input here, so a line counts as exempt only when that
        ' text is exactly "0". Either way the amount is quantity x gross price, before discount.
        If TxtMoneda6.Text = "0" Then
            M5 = Math.Round(M3 * M4, canDecimales) 'Exenta!
            M6 = 0
            M13 = 0
        Else
            M5 = 0
            M6 = Math.Round(M3 * M4, canDecimales) 'Grabada!
            If ClienteExento <> 1 Then
                ' Skipped for exempt clients because PorcEx is 0 for them and the Decimal division
                ' would throw. Example: with PorcEx 1.1, a net price of 90 becomes 81.8181...
                M11 = M11 / PorcEx
            End If
            ' The VAT uses the unrounded net price, e.g. 3 x 81.8181... x 10 / 100 = 24.5454...,
            ' and is itself left unrounded.
            M13 = ((M3 * M11) * PorcGr) / 100
        End If
        ' The rounding happens only after the VAT step, so it does not affect M13.
        M11 = Math.Round(M11, canDecimales) 'Precio Unitario Neto Redondeo
        ' Empty cost boxes are set to "0" so that the conversions below and the row copy get a
        ' number.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0" 'Ultimo Costo!!
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0" 'Costo Promedio
        M7 = CType(TxtMoneda18.Text, Decimal)
        M8 = CType(TxtMoneda31.Text, Decimal)
        ''''''''''''''' Nuevo Cambio Moneda '''''''''''''''''

        If TextBox10.Tag <> TextBox6.Tag Then
            Dim val1 As Decimal = CType(TxtMoneda15.Text, Decimal)
            Dim val2 As Decimal = CType(TxtMoneda1.Text, Decimal)
            TxtMoneda18.TextoSQL(Math.Round((M7 * val1) / val2, canDecimales))
            TxtMoneda31.TextoSQL((M8 * val1) / val2)
        End If
        ' The computed exempt and taxed amounts replace the typed text, and the row copy below
        ' reads them from there.
        TxtMoneda5.TextoSQL(M5)
        TxtMoneda6.TextoSQL(M6)
        Dim resumen As String = ""

        ' With cmdGrabar disabled, the packaging view is narrowed to this line and product: the
        ' edited line number, or Count + 1 for a line about to be appended. Otherwise the current
        ' filter is left as is.
        If cmdGrabar.Enabled = False Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & IIf(EstadoDetalle = 2, Linea, detVentas.Rows.Count + 1) & " and CodProducto = " & TextBox9.Tag
        End If

        Dim c2 As Integer
        ' Each packaging row adds "NumEnvase = Cantidad x Peso", joined by " - ", e.g. "1 = 2 x 5
        ' - 2 = 1 x 4". A positive quantity per package appends PP = quantity box / package
        ' amount, rounded to CANDECIMALESCANTIDAD places.
        If dtEnvase.DefaultView.Count > 0 Then
            For c2 = 0 To dtEnvase.DefaultView.Count - 1
                If Not resumen.Equals("") Then
                    resumen = resumen & " - "
                End If
                resumen = resumen & dtEnvase.DefaultView(c2)("NumEnvase") & " = " & dtEnvase.DefaultView(c2)("Cantidad") & " x " & dtEnvase.DefaultView(c2)("Peso")
            Next
            Dim ppeso As Decimal
            If mce > 0 Then
                ppeso = (CType(TxtMoneda3.Text, Decimal) / mce)
            Else
                ppeso = 0
            End If
            If ppeso > 0 Then
                resumen = resumen & " - PP = " & Math.Round(ppeso, CType(CANDECIMALESCANTIDAD, Integer))
            End If
        End If
        ' Editing mode writes over the row loaded by CargarLinea and then resets Linea and
        ' EstadoDetalle to 0, so the next call appends.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1).Item("CodigoBarra") = TextBox9.Text
            ' The name and the packaging summary are separated by vbCrLf, and CargarLinea cuts the
            ' name back out at that break.
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text & vbCrLf & resumen
            detVentas.Rows(Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Linea - 1).Item("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Linea - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = M11
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = PorcGr
            detVentas.Rows(Linea - 1).Item("PorDesc") = PorcDesc
            detVentas.Rows(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Linea - 1).Item("Descuento") = M10
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = M13
            Linea = 0
            EstadoDetalle = 0
        Else
            ' The new row gets Lin = row count + 1 and is then filled through index ll - 1, which
            ' relies on Lin matching the row position; EliminarDetalle renumbers Lin to keep that
            ' so.
            Dim ll As Integer
            ll = detVentas.Rows.Count + 1
            Dim Filadetalle As DataRow
            Filadetalle = detVentas.NewRow
            Filadetalle.Item("Lin") = ll
            detVentas.Rows.Add(Filadetalle)
            detVentas.Rows(ll - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(ll - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(ll - 1).Item("Descripcion") = TextBox10.Text & vbCrLf & resumen
            detVentas.Rows(ll - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(ll - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(ll - 1).Item("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(ll - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(ll - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(ll - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(ll - 1).Item("precioventaneto") = M11
            detVentas.Rows(ll - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(ll - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(ll - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(ll - 1).Item("PorIva") = PorcGr
            detVentas.Rows(ll - 1).Item("PorDesc") = PorcDesc
            detVentas.Rows(ll - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(ll - 1).Item("Descuento") = M10
            detVentas.Rows(ll - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(ll - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(ll - 1).Item("Iva") = M13
        End If
        ' Totals are recalculated after every insert or edit.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Nine columns are mapped onto detVentas. The other eight take 30 + 80 + 100 + 100 + 80 + 80 +
    ''' 80 + 100 = 650 pixels, so the description gets the form width minus 770. The style is
    ''' cleared and re-added on each call so it never accumulates.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "detVentas"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        Dim ColStyle1 As New DataGridTextBoxColumn
        ColStyle1.MappingName = "Lin"
        ColStyle1.HeaderText = "N°"
        ColStyle1.Width = 30
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ColStyle1 = New DataGridTextBoxColumn
        ColStyle1.MappingName = "CodigoBarra"
        ColStyle1.HeaderText = "Producto"
        ColStyle1.Width = 80
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ColStyle1 = New DataGridTextBoxColumn
        ColStyle1.MappingName = "Descripcion"
        ColStyle1.HeaderText = ""
        ColStyle1.Width = Me.Width - 770
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ColStyle1 = New DataGridTextBoxColumn
        ColStyle1.MappingName = "CantidadBruta"
        ColStyle1.HeaderText = "Cantidad Bruta"
        ColStyle1.Width = 100
        ColStyle1.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ColStyle1 = New DataGridTextBoxColumn
        ColStyle1.MappingName = "Cantidad"
        ColStyle1.HeaderText = "Cantidad Neta"
        ColStyle1.Width = 100
        ColStyle1.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ColStyle1 = New DataGridTextBoxColumn
        ColStyle1.MappingName = "CantidadMinima"
        ColStyle1.HeaderText = "Mínimo"
        ColStyle1.Width = 80
        ColStyle1.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ColStyle1 = New DataGridTextBoxColumn
        ColStyle1.MappingName = "Precioventabruto"
        ColStyle1.HeaderText = "Precio"
        ColStyle1.Width = 80
        ColStyle1.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ColStyle1 = New DataGridTextBoxColumn
        ColStyle1.MappingName = "Exenta"
        ColStyle1.HeaderText = "Exenta"
        ColStyle1.Width = 80
        ColStyle1.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ColStyle1 = New DataGridTextBoxColumn
        ColStyle1.MappingName = "Gravada"
        ColStyle1.HeaderText = "Gravada"
        ColStyle1.Width = 100
        ColStyle1.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColStyle1)
        ' Taller rows are used only when packaging rows exist, so that the two-line description
        ' (name, break, summary) is visible.
        If dtEnvase.Rows.Count > 0 Then
            TableStyle.PreferredRowHeight = 40
        End If
        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub


    ''' <summary>
    ''' Prepares the inputs for a new line and puts the cursor on the product code.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Clears the inputs but leaves Linea and EstadoDetalle alone, so callers reset those
    ''' themselves. The price box can be edited only when MODIFICAPRECIO is not 0.
    ''' </summary>
    Private Sub limpiarDetalle()
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        Volcar1.BringToFront() 'Solo cuando Termina de Grabar
        Volcar2.SendToBack() 'Solo cuando Termina de Grabar
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda35.Text = ""
        TxtMoneda35.Tag = ""
        TextBox9.ReadOnly = False
        TxtMoneda3.ReadOnly = False
        TextBox13.Text = ""
        TextBox13.Tag = 0
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda30.Text = ""
        Label21.Text = ""
        Label39.Text = ""
    End Sub

    ''' <summary>
    ''' Linea must be a 1-based index of an existing row. Setting EstadoDetalle to 2 makes the next
    ''' MakeDataSet overwrite this row, and the product code is locked so the line keeps its
    ''' product.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("CodProducto")
        TextBox9.Text = detVentas.Rows(Linea - 1).Item("CodigoBarra")

        Dim linDes As String = detVentas.Rows(Linea - 1).Item("Descripcion")
        ' The name is the text before the first CR or LF. MakeDataSet always inserts vbCrLf, so
        ' rows it built always contain one; without a break, IndexOfAny returns -1 and Substring
        ' throws.
        TextBox10.Text = linDes.Substring(0, linDes.IndexOfAny("" & vbCrLf))
        Dim M1 As Decimal = CType(detVentas.Rows(Linea - 1).Item("CantidadBruta"), Decimal)
        Dim Mmin As Decimal = CType(detVentas.Rows(Linea - 1).Item("CantidadMinima"), Decimal)
        Dim mce As Decimal = CType(detVentas.Rows(Linea - 1).Item("CantidadEnvase"), Decimal)
        Dim M3 As Decimal = CType(detVentas.Rows(Linea - 1).Item("Cantidad"), Decimal)
        Dim M4 As Decimal = CType(detVentas.Rows(Linea - 1).Item("Precioventabruto"), Decimal)
        Dim M5 As Decimal = CType(detVentas.Rows(Linea - 1).Item("Exenta"), Decimal)
        Dim M6 As Decimal = CType(detVentas.Rows(Linea - 1).Item("Gravada"), Decimal)
        TxtMoneda33.TextoSQL(M1)
        TxtMoneda35.TextoSQL(Mmin)
        TxtMoneda35.Tag = mce
        TxtMoneda3.TextoSQL(M3)
        TxtMoneda4.TextoSQL(M4)
        TxtMoneda5.TextoSQL(M5)
        TxtMoneda6.TextoSQL(M6)
        TextBox9.Focus()
        EstadoDetalle = 2

        ' Narrows the packaging view to this line and product, matching the filter MakeDataSet
        ' uses in editing mode.
        dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag

        TextBox9.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Empty quantity and price boxes become 0 before the checks. Quantity must be above 0 and
    ''' price must not be 0, so a negative price still passes. Only a valid line reaches
    ''' MakeDataSet.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
        Else
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
            If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
            If CType(TxtMoneda3.Text, Decimal) <= 0 Then
                Mensaje("Ingrese la cantidad", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
            Else
                If CType(TxtMoneda4.Text, Decimal) = 0 Then
                    Mensaje("Ingrese el Precio", WinPopup1)
                    txtFocus.Text = "nolimpia"
                    TxtMoneda4.Focus()
                Else
                    MakeDataSet()
                    MakeDataStyle()
                    dgDetalle.DataSource = detVentas
                    limpiarDetalle()
                    ' While the detail has rows, the last row is selected and TextBox6 and
                    ' TxtMoneda1 are locked; EliminarDetalle unlocks them once the detail is
                    ' empty.
                    If detVentas.Rows.Count > 0 Then
                        Dim currentRowIndex As Integer
                        Dim currentCell As DataGridCell
                        currentRowIndex = detVentas.Rows.Count - 1
                        currentCell = New DataGridCell(currentRowIndex, 0)
                        dgDetalle.CurrentCell = currentCell
                        TextBox6.ReadOnly = True
                        TxtMoneda1.ReadOnly = True
                    Else
                        dgDetalle.TableStyles.Clear()
                        dgDetalle.DataSource = Nothing
                    End If
                    ResumenEnvase()
                    ControlLista()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A nonzero Linea deletes that one line after confirmation, and zero offers to clear the
    ''' detail, collection, budget and packaging tables together.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                Dim idx As Integer
                idx = Linea - 1
                Linea = 0
                Dim c1 As Integer
                Dim linactual As String
                Dim lin As String
                Dim c2 As Integer

                Try

                    ' Packaging rows are removed only when the line was loaded through
                    ' CargarLinea, which sets EstadoDetalle to 2.
                    If EstadoDetalle = 2 Then
                        dtEnvase.DefaultView.RowFilter = "Lin = " & idx + 1 & " and CodProducto = " & TextBox9.Tag
                        For c1 = 0 To dtEnvase.DefaultView.Count - 1
                            ' Index 0 is deleted each time because every delete drops the row from
                            ' the filtered view; the For bound is fixed at the starting count.
                            dtEnvase.DefaultView.Delete(0)
                        Next
                    End If

                    detVentas.Rows(idx).Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For idx = 0 To detVentas.Rows.Count - 1
                    linactual = detVentas.Rows(idx).Item("Lin")
                    lin = idx + 1
                    For c2 = 0 To dtEnvase.Rows.Count - 1
                        If dtEnvase.Rows(c2).Item("Lin") = linactual Then
                            dtEnvase.Rows(c2).Item("Lin") = lin
                        End If
                    Next
                    detVentas.Rows(idx).Item("Lin") = lin
                Next
                EstadoDetalle = 0
                MakeTotales()
                ' TextBox6 is enabled and editable again only when no detail rows remain.
                If detVentas.Rows.Count = 0 Then TextBox6.Enabled = True Else TextBox6.Enabled = False
                If detVentas.Rows.Count = 0 Then
                    TextBox6.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                End If
            Else
                ' Answering No only drops the selection and leaves editing mode.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Linea = 0
                EstadoDetalle = 0
                TextBox9.Focus()
            End If
            agregarNuevoDetalle()
            ControlLista()
        Else
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                limpiarDetalle()
                detCobranza.Rows.Clear()
                dtPresupuestoVenta.Rows.Clear()
                detVentas.Rows.Clear()
                dtEnvase.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
                MakeTotales()
                TextBox2.Focus()
                ResumenEnvase()
                Exit Sub
            End If
        End If
        ' The grid is rebound with the last row selected, or unbound and cleared when nothing
        ' remains.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim currentRowIndex As Integer
            Dim currentCell As DataGridCell
            currentRowIndex = detVentas.Rows.Count - 1
            currentCell = New DataGridCell(currentRowIndex, 0)
            dgDetalle.CurrentCell = currentCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ResumenEnvase()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' The invoice number is read with Val, so text that is not a number looks up instalment 0.
    ''' Each instalment's number, amount and due date go through the payment boxes into
    ''' MakeDataSetCobranza, and the boxes are cleared between rows.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        detCobranza.Rows.Clear()
        Dim dtCab As DataTable
        dtCab = sentVentas.DsRecorrerCuotas(CLng(Val(TextBox1.Text)))
        LimpiaFormaPago()
        Limpiardetallepago()
        ' Errors are shown, and instalments added before a failure stay. Finally always
        ' rebuilds the grid style.
        Try
            Dim ri As Integer
            For ri = 0 To dtCab.Rows.Count - 1
                TxtMoneda16.Text = Val(dtCab.Rows(ri).Item("cuota"))
                TxtMoneda13.Text = CType(dtCab.Rows(ri).Item("IMPORTE"), Decimal)
                TextBox25.Text = dtCab.Rows(ri).Item("VENCIMIENTO")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStyleCobranza()
        End Try
    End Sub

End Class
End Namespace
