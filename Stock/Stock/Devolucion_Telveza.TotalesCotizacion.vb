' Supports the form for entering a return: it loads the exchange rates for the document date,
' validates a scanned product code, suggests a unit price and works out line and document totals.
' MonedaCotizacion stores the rates in the radio-button Tags and in TxtMoneda1/TxtMoneda2, and
' stores the two rate currencies in TextBox15/TextBox16 Tags. SugerirPrecio reads those values to
' convert prices, so the rates have to be loaded before a product is entered. TextBox9_Validated
' looks up the product, binds its fields, calls SugerirPrecio and puts the line amount in the
' exempt box (TxtMoneda5) or the taxed box (TxtMoneda6). MakeTotales sums the shared detDevolucion
' table into the footer boxes. Arrow-key handlers move focus along the header fields.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports sentFuncion.sentFuncion
Imports sentFuncion.sentExcel
Imports CrystalDecisions.Shared
Imports stock.SentAjustes
Imports stock.SentVentas
Namespace stock
Partial Public Class Devolucion_Telveza
    Inherits System.Windows.Forms.Form
#Region " BeldaNor - Metodos Personalizados "

    ''' <summary>
    ''' Looks up the rates for company EmpCodigo, the currency in TextBox6.Tag and the date in
    ''' TextBox5. Each control's bindings are cleared before new ones are added, because WinForms
    ''' throws when a second binding targets a property that is already bound. This allows the
    ''' method to run again for a new date or currency.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dscotizacion As New DataSet
            dscotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)

            'realiza el bindeo campo a campo
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            ' The "Table.Column" binding paths take the values from the current row of the
            ' returned table. The radio-button Tags then hold the purchase and sale rates for both
            ' currencies, so the CheckedChanged handlers can copy them later.
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.Cotizacion2Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.Cotizacion2Venta"))

            ' The purchase rate is the default for both currencies. Setting Checked raises the
            ' CheckedChanged handlers, and those copy only while cmdGrabar is enabled. The
            ' explicit assignments that follow therefore fill the rate boxes in either state.
            rbCotizacion1Compra.Checked = True
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            'TxtMoneda2, guarde cotizacion 2

            rbCotizacion2Compra.Checked = True
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            rbCotizacion2Compra.Checked = True

            ' MONEDA1 and MONEDA2 go into the Tags of TextBox15 and TextBox16. SugerirPrecio cases
            ' 3 and 4 compare a price row's currency with these Tags to choose which rate to
            ' divide by.
            TextBox15.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.MONEDA2"))
        Catch
            ' Any exception in the lookup or the bindings passes an empty string to both rate
            ' boxes. Because of this, the Finally check shows the missing-rate message for that
            ' date.
            TxtMoneda1.TextoSQL("")
            TxtMoneda2.TextoSQL("")
        Finally
            ' This runs even after an exception. A failed lookup empties the rate fields, so the
            ' message appears whenever a rate field is empty.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox6.Text + " , por favor ingrese una")
            End If

        End Try
    End Sub


    ''' <summary>
    ''' The Delete key on the detail grid asks a Yes/No question, and a Yes answer shows the
    ''' "Borrando" message.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        Dim resp As MsgBoxResult
        If e.KeyCode = Keys.Delete Then
            resp = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If resp = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hit-tests the click position and stores the value of column 0 of the clicked row in the
    ''' shared Linea. It then selects that row and calls CargarLinea. A click outside any row gives
    ''' row -1, so the Item access throws. The empty Catch swallows that exception, and nothing is
    ''' loaded.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid) ' Definimos una grilla
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y) 'Capturamos el elemento por coordenadas
            Linea = dgDetalle.Item(hti.Row(), 0) 'números de fila y columna

            dgDetalle.Select(hti.Row) 'selecciona la fila
            CargarLinea()

        Catch
        Finally
        End Try

    End Sub



    ''' <summary>
    ''' Adds up the Exenta, Gravada, Iva and cantidad columns over every row of detDevolucion and
    ''' writes the footer. The discount is fixed at 0 here, and the subtotal is exempt plus taxed.
    ''' VAT is added only when TextBox11 holds 0. Example: rows totalling exempt 100, taxed 200 and
    ''' VAT 42 give subtotal 300 and total 342, or total 300 when TextBox11 is nonzero. An empty
    ''' table gives zeros everywhere.
    ''' </summary>
    Private Sub MakeTotales()
        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim iva As Decimal
        Dim decuento As Decimal
        Dim total, i As Integer
        Dim varv As Decimal
        Dim cantidad As Decimal

        decuento = 0
        exenta = 0
        gravada = 0
        iva = 0

        total = detDevolucion.Rows.Count

        ' The loop runs from 1 to the row count and reads index i - 1. With no rows, the body
        ' never runs.
        For i = 1 To total
            exenta += detDevolucion.Rows(i - 1).Item("Exenta")
            gravada += detDevolucion.Rows(i - 1).Item("Gravada")
            iva += detDevolucion.Rows(i - 1).Item("Iva")
            cantidad += detDevolucion.Rows(i - 1).Item("cantidad")
        Next

        TxtMoneda10.TextoText(decuento)
        TxtMoneda9.TextoText(exenta + gravada)      'Neto exentas + Gravadas = Subtotal
        TxtMoneda7.TextoText(exenta)         'Neto exentas 
        TxtMoneda8.TextoText(gravada)       'Neto gravadas
        TxtMoneda26.TextoText(cantidad)
        ' TextBox11 must hold numeric text, because the late-bound comparison with 0 converts the
        ' string and throws on anything else. Only the VAT is rounded to candecimales before it is
        ' shown and added; for example, 42.456 with 2 decimals becomes 42.46.
        If TextBox11.Text = 0 Then
            iva = Math.Round(iva, candecimales)
            TxtMoneda11.TextoText(iva)
            varv = iva
        Else
            TxtMoneda11.Text = 0
            varv = 0
        End If

        TxtMoneda12.TextoText((exenta + gravada) + (varv) - decuento)

    End Sub


    ''' <summary>
    ''' Runs when the barcode box loses focus with text in it. The code turns "-" into "/", trims
    ''' the text and then makes two Validar_Tabla lookups against PRODUCTOS by CODIGOBARRA. A
    ''' PRODUCTOACTIVO result of 0 stops with an inactive-product message. A CODPRODUCTO result of 0
    ''' reports that the code does not exist.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim estado, codigo As Long
        Dim pos As Integer
        Dim msg As String
        Dim cantorig, cantidad As Decimal
        Dim dsproductos As DataSet
        Dim precio As Decimal
        Dim contador As Integer

        If TextBox9.Text.Length Then
            TextBox9.Text = Funcion.Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
            TextBox9.Text = Funcion.Cadenas.AllTrim(TextBox9.Text.ToString)
            estado = sentFuncion.Validar_Tabla("PRODUCTOACTIVO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")

            If estado = 0 Then
                msg = "Producto no activo." & vbCrLf
                msg = msg & "Verifique Archivos\Productos"
                Mensaje(msg)
                TextBox9.Focus()
                Exit Sub
            End If
            codigo = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")

            If codigo <> 0 Then
                ' A new line (EstadoDetalle 0) starts with a quantity of 1, and the scan below may
                ' then add to it.
                If EstadoDetalle = 0 Then TxtMoneda3.Text = 1
                contador = detDevolucion.Rows.Count
                ' Looks for an existing detail row with the same codigo so that a repeated product
                ' is merged into that row. When a line is being edited (EstadoDetalle 2), that
                ' line's own position is skipped. When a match is found, the form switches to
                ' editing that row: Linea is set to its 1-based position, and the row's quantity
                ' is added to the quantity in the box. Example: row 3 holds Cantidad 4 and the box
                ' holds 1, which gives EstadoDetalle 2, Linea 3 and a quantity of 5. Only the
                ' first match counts, and any other EstadoDetalle value skips the scan.
                For pos = 1 To contador
                    If EstadoDetalle = 2 And pos <> Linea Then
                        If detDevolucion.Rows(pos - 1).Item("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = pos
                            cantorig = detDevolucion.Rows(pos - 1).Item("Cantidad")
                            cantidad = TxtMoneda3.Text
                            TxtMoneda3.Text = cantorig + cantidad
                            Exit For
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detDevolucion.Rows(pos - 1).Item("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = pos
                                cantorig = detDevolucion.Rows(pos - 1).Item("Cantidad")
                                cantidad = TxtMoneda3.Text
                                TxtMoneda3.Text = cantorig + cantidad
                                Exit For
                            End If
                        End If

                    End If
                Next
                dsproductos = New DataSet
                ' Keeps the internal product code on the barcode box for later use.
                TextBox9.Tag = codigo

                TextBox10.DataBindings.Clear()

                Me.TxtMoneda4.DataBindings.Clear()
                Me.TxtMoneda6.DataBindings.Clear()
                Me.TxtMoneda18.DataBindings.Clear()
                Me.TxtMoneda19.DataBindings.Clear()
                Me.TxtMoneda20.DataBindings.Clear()
                Me.TxtMoneda21.DataBindings.Clear()
                dsproductos.Dispose()
                dsproductos.Clear()
                ' Binds the product row: the description goes to TextBox10.Text and its currency
                ' to TextBox10.Tag. ULTIMOCOSTO goes to TxtMoneda4 and TxtMoneda18, PORCENTAJEIVA
                ' to TxtMoneda19, COHEFICIENTEIVA to TxtMoneda20 and PORCENTAJEDESCUENTO to
                ' TxtMoneda21. TxtMoneda19 later decides whether the line is exempt or taxed.
                dsproductos = sentDevolucion.Productos_Datos(codigo, EmpCodigo)
                TextBox10.DataBindings.Add(New Binding("Text", dsproductos, "Table.DESPRODUCTO"))
                precio = 0
                Me.TxtMoneda4.DataBindings.Add(New Binding("Text", dsproductos, "Table.ULTIMOCOSTO"))
                precio = Me.TxtMoneda4.Text
                TextBox10.DataBindings.Add(New Binding("Tag", dsproductos, "Table.CODMONEDA"))
                Me.TxtMoneda18.DataBindings.Add(New Binding("Text", dsproductos, "Table.ULTIMOCOSTO"))
                Me.TxtMoneda19.DataBindings.Add(New Binding("Text", dsproductos, "Table.PORCENTAJEIVA"))
                Me.TxtMoneda20.DataBindings.Add(New Binding("Text", dsproductos, "Table.COHEFICIENTEIVA"))
                Me.TxtMoneda21.DataBindings.Add(New Binding("Text", dsproductos, "Table.PORCENTAJEDESCUENTO"))

                ' Replaces TxtMoneda4 with the suggested price, which is the price the line amount
                ' below is computed from.
                SugerirPrecio(codigo)

                canventa = 0
                prebruventa = 0
                prenetventa = 0
                prelisventa = 0
                cosventa = 0
                ivaventa = 0
                descventa = 0
                porcomiventa = 0
                encontro = 0

                If encontro = 1 Then
                    If canventa > 0 Then
                        TxtMoneda4.Text = prebruventa
                        If ivaventa = 0 Then
                            TxtMoneda5.Text = prebruventa * canventa
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.Text = prebruventa * canventa
                        End If
                        TxtMoneda17.Text = descventa
                        TxtMoneda18.Text = cosventa
                        TxtMoneda19.Text = ivaventa
                        TxtMoneda21.Text = descventa
                        TxtMoneda4.DataBindings.Clear()
                        TxtMoneda5.DataBindings.Clear()
                        TxtMoneda6.DataBindings.Clear()
                        TxtMoneda21.DataBindings.Clear()

                        TxtMoneda18.DataBindings.Clear()
                        TxtMoneda19.DataBindings.Clear()

                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    Else
                        Mensaje("Este producto ya fue completamente devuelto")
                        TxtMoneda3.Text = 0
                        TextBox9.Focus()
                    End If
                Else
                End If

                If encontro = 1 Then

                    If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                    cantidad = TxtMoneda3.Text
                    If cantidad > canventa Then
                        Mensaje("La cantidad ingresada es mayor al saldo")
                        TextBox9.Focus()
                    End If
                End If
                ' An empty quantity or price counts as 0 before conversion. The amount goes to the
                ' exempt box when the VAT percentage in TxtMoneda19 is 0 and to the taxed box
                ' otherwise, and the other box is set to 0. Example: quantity 5 at 12.5 gives
                ' 62.5.
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                cantidad = TxtMoneda3.Text
                precio = TxtMoneda4.Text

                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoText(cantidad * precio)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda6.TextoText(cantidad * precio)
                    TxtMoneda5.Text = 0
                End If

            Else
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the price rows for the product into detPrecio. It then makes up to five passes over
    ''' them, from the most specific match to the least, and the first pass that matches sets the
    ''' price. Setting a = 5 makes the outer For end after the current pass, and Exit For leaves the
    ''' row loop. Pass 5 has no Exit For, so when several rows match there, the last matching row
    ''' decides the price. If nothing matches, 0 is written. The rates used as divisors must be
    ''' nonzero, because Decimal division by zero throws and nothing here catches it.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim i, a As Integer
        Dim dsprecio As DataSet
        Dim precio, cotmoneda As Decimal

        dsprecio = sentVentas.PreciosProducto(codigo, EmpCodigo).DataSet
        detPrecio = dsprecio.Tables("Table")

        For a = 1 To 5
            For i = 0 To detPrecio.Rows.Count - 1
                Select Case a
                    Case 1
                        ' The first pass needs the customer type, the document currency
                        ' (TextBox6.Tag) and the priority (TextBox14.Tag) to match. The second
                        ' pass drops the priority.
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            precio = detPrecio.Rows(i).Item("precioventa")
                            a = 5
                            Exit For
                        End If

                    Case 2
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            precio = detPrecio.Rows(i).Item("precioventa")
                            a = 5
                            Exit For
                        End If

                    Case 3
                        ' A price stored in the first rate currency is divided by the rate in
                        ' TxtMoneda1. Example: precioventa 1000 with a rate of 250 gives 4.
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            Dim precventa As Decimal = detPrecio.Rows(i).Item("precioventa")
                            Dim cot As Decimal = TxtMoneda1.Text
                            precio = 0
                            precio = precventa / cot
                            a = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            Dim precventa As Decimal = detPrecio.Rows(i).Item("precioventa")
                            Dim cot As Decimal = TxtMoneda2.Text
                            precio = 0

                            ' For the second rate currency, a Tag of 2 multiplies the price by
                            ' TxtMoneda2, and any other Tag divides by it.
                            If TextBox16.Tag = 2 Then
                                precio = precventa * cot
                            Else
                                precio = precventa / cot
                            End If
                            a = 5
                            Exit For
                        End If
                    Case 5
                        ' Accepts a price in any currency for the customer type. The price is
                        ' converted with that currency's sale rate, which CotizacionMonedaPrecio
                        ' leaves in TxtMoneda24, and then divided by TxtMoneda1. Example: 10 at a
                        ' rate of 300 is 3000, and 3000 / 150 gives 20.
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente Then
                            Dim precventa As Decimal = detPrecio.Rows(i).Item("precioventa")
                            Dim cotmon As Long = detPrecio.Rows(i).Item("codmoneda")
                            Dim cotiz As Decimal = TxtMoneda1.Text
                            precio = 0
                            CotizacionMonedaPrecio(cotmon)
                            cotmoneda = TxtMoneda24.Text

                            precio = precventa * cotmoneda

                            precio = precio / cotiz

                            a = 5
                        End If
                End Select
            Next
        Next
        ' Only the final price is rounded to candecimales, so intermediate conversions keep full
        ' precision.
        precio = Math.Round(precio, candecimales)
        TxtMoneda4.Text = precio
    End Sub

    ''' <summary>
    ''' Gets the rates for the given currency at the document date. The binding is added only to
    ''' copy Cotizacion1Venta of the current row into TxtMoneda24.Text. It is then removed, so the
    ''' box keeps the value without staying tied to the dataset.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsmoneda As New DataSet

        dsmoneda = Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsmoneda, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub


    ''' <summary>
    ''' Uses the same copy-then-unbind step for the product's own currency (TextBox10.Tag), with the
    ''' result placed in TxtMoneda15.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim dsmoneda As New DataSet

        dsmoneda = Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsmoneda, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' Recomputes the line amount after the price is edited, using the same empty-as-zero and
    ''' exempt-or-taxed rule as the barcode handler.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim cantidad, precio As Decimal
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        cantidad = TxtMoneda3.Text
        precio = TxtMoneda4.Text

        If TxtMoneda19.Text = 0 Then
            TxtMoneda5.TextoText(cantidad * precio)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda6.TextoText(cantidad * precio)
            TxtMoneda5.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter (character code 13, the same as Keys.Enter) moves focus to TxtMoneda11. A NUL
    ''' character is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TxtMoneda11.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the discount box recomputes the footer totals from detDevolucion.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move through the header chain TextBox2, TextBox3, TextBox4, TextBox5,
    ''' TextBox6, TxtMoneda1, TxtMoneda2 and TextBox7. Up on TextBox2 stays where it is.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' The date is checked only while cmdGrabar is enabled. A blank date shows the blank message
    ''' and moves focus to TextBox8, and IsDate("") is also false, so the invalid-date message
    ''' follows as well. A valid date is rewritten through CDate in the current culture's date
    ''' format.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox8.Focus()
            End If
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If

        End If

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' While cmdGrabar is enabled, choosing a rate type copies that radio button's stored rate into
    ''' TxtMoneda1. When it is disabled, the rate box stays unchanged.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the first currency's sale rate, which also goes into TxtMoneda1.
    ''' </summary>
    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the second currency, with its purchase rate copied into TxtMoneda2.
    ''' </summary>
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub
End Class
End Namespace
