' Builds and edits the lines of a sale in the detVentas table and shows them in the dgDetalle
' grid. agregarDetalle checks the entry fields and then calls MakeDataSet, which works out the
' discount, exempt or taxed amount and IVA from the text boxes. MakeDataSet either overwrites row
' Linea - 1, when CargarLinea has set EstadoDetalle to 2, or appends a new row, and then refreshes
' totals. The form-level Linea and EstadoDetalle carry an edit from CargarLinea to the next
' MakeDataSet, which resets both to 0. txtFocus_GotFocus treats the Text of txtFocus as a keyword
' that chooses what runs next.
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    Private Sub MakeDataSet()
        '//////////////////////////////////////////////
        '   Creando el dataset
        '//////////////////////////////////////////////
        Dim CodigoSublinea As Long
        ' CLng and the CDec calls below throw InvalidCastException on empty or non-numeric text.
        ' Only TxtMoneda31 is guarded against an empty value.
        CodigoSublinea = CLng(CodigoLinea.Text)

        'AQUI TENGO Q CALCULAR TODOS LOS VALORES Q PARTICIPARAN EN EL DETALLE
        Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim PrecioU As Decimal = CDec(TxtMoneda4.Text) 'precio unitario
        Dim precioventaneto As Decimal                      ' no lleva iva .....para calcular su valor monetario
        Dim Exenta As Decimal = CDec(TxtMoneda6.Text)
        Dim CostoU As Decimal = CDec(TxtMoneda18.Text)
        Dim CostoPromedio As Decimal = If(TxtMoneda31.Text = "", 0D, CDec(TxtMoneda31.Text))
        Dim PorcentajeRecargo As Decimal = CDec(TxtMoneda19.Text)
        Dim PorcentajeRecargoLista As Decimal = CDec(TxtMoneda22.Text)
        Dim PorcentajeIva As Decimal = CDec(TxtMoneda20.Text)
        Dim PrecioIvaIncluido As Decimal
        Dim PorcentajeVigente As Decimal
        Dim PorcentajeVigenteCompra As Decimal
        Dim PorcentajeDescuento As Decimal = CDec(TxtMoneda17.Text)
        Dim PorcDescuento As Decimal = CDec(TxtMoneda33.Text)
        Dim PorcentajeIvaLista As Decimal = CDec(TxtMoneda23.Text)
        Dim Monto As Decimal                            ' monto a cobrar Cant por precio
        Dim Descuento As Decimal                        ' monto en guaranies a cobrar
        Dim PorDescuento As Decimal                     ' % de descuento a aplicar cliente/sin restricciones
        Dim Iva As Decimal
        Dim neto As Decimal

        ' Picks the IVA factor and IVA percentage. An exempt client gets 0 for both. Otherwise,
        ' when CALCIVA is 1 and TxtMoneda6 is non-zero, the list values from TxtMoneda23 and
        ' TxtMoneda22 are used. In every other case TxtMoneda20 and TxtMoneda19 are used.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = 0 Then
                    PorcentajeVigente = PorcentajeIva
                    PorcentajeVigenteCompra = PorcentajeRecargo
                Else
                    PorcentajeVigente = PorcentajeIvaLista
                    PorcentajeVigenteCompra = PorcentajeRecargoLista
                End If
            Else
                PorcentajeVigente = PorcentajeIva
                PorcentajeVigenteCompra = PorcentajeRecargo
            End If
        Else
            PorcentajeVigente = 0
            PorcentajeVigenteCompra = 0
        End If

        ' CALCDESC = 1 takes the discount percent from TxtMoneda17, any other value takes it from
        ' TxtMoneda33. The chosen percent is what gets stored in PorDesc.
        If CALCDESC = 1 Then
            PorDescuento = PorcentajeDescuento
        Else
            PorDescuento = PorcDescuento
        End If

        ' Descuento is the per-unit discount and DescuentoSinTotal is the whole-line discount, for
        ' example 3 units at 1000 with 5% give 50 and 150. Math.Round on Decimal rounds midpoints
        ' to even by default.
        Descuento = ((PrecioU * PorDescuento) / 100)
        Descuento = Math.Round(Descuento, canDecimales)

        Dim DescuentoSinTotal As Decimal
        DescuentoSinTotal = ((Cantidad * PrecioU) * PorDescuento / 100)
        DescuentoSinTotal = Math.Round(DescuentoSinTotal, canDecimales)

        ' The zero test on TxtMoneda6 chooses where the line total goes. When it is zero, Cantidad
        ' * PrecioU goes to Monto, later shown in TxtMoneda5 and stored as Exenta, and Iva is 0.
        ' Otherwise the total goes to Exenta, shown in TxtMoneda6 and stored as Gravada, and IVA
        ' is computed. The total is not reduced by the discount.
        If TxtMoneda6.Text = 0 Then
            Monto = (Cantidad * PrecioU)
            Exenta = 0
            Iva = 0

            ' precioventaneto is a fresh local that is still 0 here, so the net price is always
            ' unit price minus per-unit discount, for example 11000 - 1100 = 9900.
            If precioventaneto = 0 Then
                'AQUI TENGO Q RECUPERAR EL PRECIO DE VENTA NETO ...PRECIO DE VENTA SIN LEVAR EL PORCENTAJE DE IVA QUE CORRESPONDE
                precioventaneto = PrecioU - Descuento
            End If

        Else
            Monto = 0
            Exenta = (Cantidad * PrecioU)
            If precioventaneto = 0 Then
                'AQUI TENGO Q RECUPERAR EL PRECIO DE VENTA NETO ...PRECIO DE VENTA SIN LEVAR EL PORCENTAJE DE IVA QUE CORRESPONDE
                precioventaneto = PrecioU - Descuento
            End If

            ' For a non-exempt client the net price is divided by the IVA factor, for example 9900
            ' / 1.1 = 9000. A zero factor throws DivideByZeroException.
            If ClienteExento <> 1 Then
                precioventaneto = precioventaneto / PorcentajeVigente
            Else
                precioventaneto = precioventaneto
            End If
            ' IVA is quantity times net price times the IVA percentage, for example 2 * 9000 * 10
            ' / 100 = 1800. For an exempt client the percentage is 0, so Iva is 0.
            Iva = (Cantidad * precioventaneto * PorcentajeVigenteCompra / 100)

        End If
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = 0
        End If
        ' When the product currency in TextBox10.Tag differs from TextBox6.Tag, both costs are
        ' scaled by TxtMoneda15 / TxtMoneda1 and rounded to 5 places. For example, a cost of 10
        ' with a ratio of 7000 / 1 becomes 70000. The costs are then rounded to canDecimales.
        If TextBox10.Tag <> TextBox6.Tag Then
            TxtMoneda18.Text = Math.Round((CDec(TxtMoneda18.Text) * TxtMoneda15.Text / TxtMoneda1.Text), 5)
            TxtMoneda31.Text = Math.Round((CDec(TxtMoneda31.Text) * TxtMoneda15.Text / TxtMoneda1.Text), 5)
        End If
        TxtMoneda18.Text = Math.Round(CDbl(TxtMoneda18.Text), canDecimales)
        TxtMoneda31.Text = Math.Round(CDbl(TxtMoneda31.Text), canDecimales)

        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)


        ' The rounded amounts are written back to TxtMoneda5 and TxtMoneda6 because the row below
        ' takes Exenta and Gravada from those boxes, not from the local variables.
        TxtMoneda5.TextoSQL(Math.Round(Monto, canDecimales))
        TxtMoneda6.TextoSQL(Math.Round(Exenta, canDecimales))

        ' EstadoDetalle = 2 means an edit loaded by CargarLinea, so row Linea - 1 (Linea is
        ' 1-based) is overwritten in place. The Lin value and row position are kept.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1)("CodLinea") = CodigoSublinea
            detVentas.Rows(Linea - 1)("CodPrioridad") = TextBox36.Tag
            detVentas.Rows(Linea - 1)("NumPrioridad") = TextBox36.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = precioventaneto
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("PorIva") = PorcentajeVigenteCompra
            detVentas.Rows(Linea - 1)("PorDesc") = PorDescuento
            ' The commission percent is looked up by barcode through funcion.Validar_Tabla every
            ' time a row is written, so an edit picks up the current value.
            detVentas.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Linea - 1)("Descuento") = DescuentoSinTotal
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = Iva
            detVentas.Rows(Linea - 1)("CodSucursal") = TextBox35.Tag
            detVentas.Rows(Linea - 1)("DesSucursal") = TextBox35.Text
            detVentas.Rows(Linea - 1)("Rangos") = ""
            detVentas.Rows(Linea - 1)("NumCelular") = TextBox38.Text

            ' Resetting Linea and EstadoDetalle makes the next call append a new row instead of
            ' overwriting this one again.
            Linea = 0
            EstadoDetalle = 0
        Else


            ' The new row gets Lin = count + 1 and is then reached at index MaxRow - 1, because
            ' Rows.Add puts it last. This keeps Lin equal to position only while rows stay
            ' contiguous and in order.
            Dim MaxRow As Integer = detVentas.Rows.Count + 1
            Dim ConsultaSQL As DataRow
            ConsultaSQL = detVentas.NewRow
            ConsultaSQL("Lin") = MaxRow
            detVentas.Rows.Add(ConsultaSQL)
            detVentas.Rows(MaxRow - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(MaxRow - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(MaxRow - 1)("CodLinea") = CodigoSublinea
            detVentas.Rows(MaxRow - 1)("CodPrioridad") = TextBox36.Tag
            detVentas.Rows(MaxRow - 1)("NumPrioridad") = TextBox36.Text
            detVentas.Rows(MaxRow - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(MaxRow - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(MaxRow - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(MaxRow - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(MaxRow - 1)("precioventaneto") = precioventaneto
            detVentas.Rows(MaxRow - 1)("precioventalista") = precioventalista
            detVentas.Rows(MaxRow - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(MaxRow - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(MaxRow - 1)("PorIva") = PorcentajeVigenteCompra
            detVentas.Rows(MaxRow - 1)("PorDesc") = PorDescuento
            detVentas.Rows(MaxRow - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(MaxRow - 1)("Descuento") = DescuentoSinTotal
            detVentas.Rows(MaxRow - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(MaxRow - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(MaxRow - 1)("Iva") = Iva
            detVentas.Rows(MaxRow - 1)("CodSucursal") = TextBox35.Tag
            detVentas.Rows(MaxRow - 1)("DesSucursal") = TextBox35.Text
            detVentas.Rows(MaxRow - 1)("Rangos") = ""
            detVentas.Rows(MaxRow - 1)("NumCelular") = TextBox38.Text
        End If

        ' Totals are recomputed after the row is written so they include the new or changed line.
        MakeTotales()

    End Sub
    ''' <summary>
    ''' Builds a single column style for the grid. It is called after every added line, and Clear
    ''' before Add keeps styles from piling up.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle1 As New DataGridTableStyle
        Dim Col1 As DataGridTextBoxColumn

        ' The style only applies when MappingName matches the bound table's name, detVentas.
        TableStyle1.MappingName = "detVentas"
        TableStyle1.AlternatingBackColor = Color.LightGray
        TableStyle1.AllowSorting = False

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "Lin"
        Col1.HeaderText = ""
        Col1.Width = 30
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "CodigoBarra"
        Col1.HeaderText = "Codigo"
        Col1.Width = 90
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "Descripcion"
        Col1.HeaderText = "Descripción"
        ' The description column takes the form width minus 607 at the moment of the call, so it
        ' does not follow later resizes until this method runs again.
        Col1.Width = Me.Width - 607
        TableStyle1.GridColumnStyles.Add(Col1)


        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "PorDesc"
        Col1.HeaderText = "% Desc."
        Col1.Width = 74
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "Cantidad"
        Col1.HeaderText = "Cantidad"
        Col1.Width = 78
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "Precioventabruto"
        Col1.HeaderText = "Precio"
        Col1.Width = 78
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "Exenta"
        Col1.HeaderText = "Exenta"
        Col1.Width = 78
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "Gravada"
        Col1.HeaderText = "Gravada"
        Col1.Width = 78
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "NumPrioridad"
        Col1.HeaderText = "Lista Precio"
        Col1.Width = 50
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "NumCelular"
        Col1.HeaderText = "Celular Nº"
        Col1.Width = 80
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "DesSucursal"
        Col1.HeaderText = "Depósito"
        Col1.Width = 60
        TableStyle1.GridColumnStyles.Add(Col1)

        Col1 = New DataGridTextBoxColumn
        Col1.MappingName = "Rangos"
        Col1.HeaderText = "Rangos"
        Col1.Width = 500
        TableStyle1.GridColumnStyles.Add(Col1)

        TableStyle1.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so lines are changed only through the entry fields and
        ' MakeDataSet.
        dgDetalle.ReadOnly = True

        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle1)
    End Sub

    ''' <summary>
    ''' Clears the entry fields and puts the cursor back on the product code for the next line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Copies row Linea - 1 into the entry fields, where Linea must already point at a valid
    ''' 1-based row. It then sets EstadoDetalle = 2 so the next agregarDetalle overwrites that row.
    ''' </summary>
    Private Sub CargarLinea()
        '.......................................................................................................................
        '   Copiar info de la fila actual a los textbox para el detalle
        '
        TextBox9.Text = detVentas.Rows(Linea - 1)("CodigoBarra")
        TextBox9.Tag = detVentas.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        CodigoLinea.Text = detVentas.Rows(Linea - 1)("CodLinea")
        TextBox35.Tag = detVentas.Rows(Linea - 1)("CodSucursal")
        TextBox35.Text = detVentas.Rows(Linea - 1)("DesSucursal")
        ' The warehouse box stays locked while a line is being edited. agregarDetalle unlocks it
        ' at its end.
        TextBox35.Enabled = False
        TextBox36.Text = detVentas.Rows(Linea - 1)("NumPrioridad")
        TextBox36.Tag = detVentas.Rows(Linea - 1)("CodPrioridad")

        TextBox38.Text = detVentas.Rows(Linea - 1)("NumCelular")

        ' Quantity, price and discount pass through Decimal and TextoSQL so they are reformatted
        ' the same way as typed values.
        Dim cantidad As Decimal = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim preciobruto As Decimal = detVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = preciobruto
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada")

        TxtMoneda33.Text = detVentas.Rows(Linea - 1)("PorDesc")
        TxtMoneda33.TextoSQL(TxtMoneda33.Text)

        MakeTotales()
        EstadoDetalle = 2


    End Sub
    ''' <summary>
    ''' Checks the entry fields, rejects a duplicate barcode on new lines, writes the line through
    ''' MakeDataSet, rebinds the grid and opens the serial-entry panel that matches the product
    ''' line.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim Conta As Long
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If TextBox35.Text = "" Then
            Mensaje("Ingrese un Codigo de Salida", WinPopup1)
            TextBox35.Focus()
            Exit Sub
        End If
        ' Blank quantity or price becomes 0 before the numeric tests. A zero quantity stops the
        ' method, while a zero price only shows a warning and continues.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        If TxtMoneda3.Text = 0 Then
            Mensajes("Ingrese la cantidad")
            ' "nolimpia" tells txtFocus_GotFocus not to clear the fields, so the typed entry stays
            ' while focus goes to the quantity.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then Mensaje("Atención...No ha ingresado el Precio de venta", WinPopup1)

        ' The duplicate test applies only when EstadoDetalle is 0, so editing a loaded row never
        ' matches itself.
        For Conta = 1 To detVentas.Rows.Count
            If detVentas.Rows(Conta - 1)("CodigoBarra") = TextBox9.Text And EstadoDetalle = 0 Then
                Mensaje("Este producto ya fue ingresado...", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Next
        Conta = 0
        ' Conta is the number of sale rows plus extra counts for the card, SIM and DSN tables. A
        ' card table with 1 to 5 rows adds 1, and from 6 rows up it adds Int(count / 5), so 12
        ' rows add 2. The SIM and DSN tables do the same in groups of 10, and an empty table adds
        ' 0.
        Conta = Conta + detVentas.Rows.Count
        If detTarjeta.Rows.Count <= 5 And detTarjeta.Rows.Count > 0 Then
            Conta = Conta + 1
        Else
            Conta = Conta + Int(detTarjeta.Rows.Count / 5)
        End If

        If detSimcard.Rows.Count <= 10 And detSimcard.Rows.Count > 0 Then
            Conta = Conta + 1
        Else
            Conta = Conta + Int(detSimcard.Rows.Count / 10)
        End If

        If detDsn.Rows.Count <= 10 And detDsn.Rows.Count > 0 Then
            Conta = Conta + 1
        Else
            Conta = Conta + Int(detDsn.Rows.Count / 10)
        End If

        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detVentas
        ' Once lines exist, GroupBox2, GroupBox7 and TextBox6 are locked. TextBox6.Tag is the
        ' currency that MakeDataSet compares with the product currency.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox6.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox6.Enabled = True
        End If

        ' The quantity is saved to CantidadAux before limpiarDetalle clears the entry fields.
        CantidadAux = CDec(TxtMoneda3.Text)

        limpiarDetalle()
        ' The last row is selected, even when a row in the middle was just edited.
        Dim fila As Integer = detVentas.Rows.Count - 1
        Dim celda As New DataGridCell(fila, 0)
        dgDetalle.CurrentCell = celda
        CalcularVuelto()
        cmdAceptaFormaCobro.Enabled = True

        If MostrarPaneles Then
            ' Val compares only the leading numeric part of each code, so surrounding spaces do
            ' not matter. A card-line product other than CARGAEXPRES opens Panel4.
            If Val(CodigoLinea.Text.Trim) = Val(CodLineaTarjeta) And TextBox9.Tag <> CARGAEXPRES Then
                Mensaje("Estas Ingresando la Linea Tarjeta...", WinPopup1)
                Panel2.Enabled = True
                Panel4.Visible = True
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Enabled = True
                TextBox20.Enabled = True
                TextBox5.Focus()
            End If
        End If
        If MostrarPaneles Then
            ' The DSN panel opens only when YaMostroPrimerPanel was False on entry. Both branches
            ' then leave it False.
            If YaMostroPrimerPanel = False Then
                If Val(CodigoLinea.Text.Trim) = Val(CodLineaDsn) Then
                    Mensaje("Estas Ingresando la Linea Aparatos", WinPopup1)
                    Panel2.Enabled = True
                    Panel8.Visible = True
                    TextBox21.Text = ""
                    TextBox21.Enabled = True
                    TextBox21.Focus()
                End If
                YaMostroPrimerPanel = False
            Else
                YaMostroPrimerPanel = False
            End If
        End If

        If MostrarPaneles Then
            If Val(CodigoLinea.Text.Trim) = Val(CodLineaSimCard) Then
                Mensaje("Estas Ingresando la Linea SIMCARD", WinPopup1)
                Panel2.Enabled = True
                Panel9.Visible = True
                TextBox19.Text = ""
                TextBox37.Text = ""
                TextBox19.Enabled = True
                TextBox37.Enabled = True
                TextBox19.Focus()
            End If
        End If
        ' Every successful add resets CantidadAux1 and unlocks TextBox35 again after a CargarLinea
        ' edit.
        CantidadAux1 = 0
        TextBox35.Enabled = True
    End Sub
    ''' <summary>
    ''' The Ifs are checked one after another, so one keyword can lead into the next. "linea" is
    ''' first replaced with "agregarNuevoDetalle()" and then adds the line. Unless agregarDetalle
    ''' switched the text to "nolimpia", the next test also clears the fields. The text is never
    ''' reset, so the same action repeats the next time txtFocus gets focus.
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

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
        ' This keyword behaves exactly like "agregarNuevoDetalle()", while
        ' "ponemefocoatxtmonedaporfavor" only moves the cursor to the quantity.
        If txtFocus.Text = "nomeborreslacantidad40porfavor" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "ponemefocoatxtmonedaporfavor" Then
            TxtMoneda3.Focus()
        End If


    End Sub



End Class
End Namespace
