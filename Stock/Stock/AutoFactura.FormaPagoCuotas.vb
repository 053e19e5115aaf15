' Runs the product-line entry, the installment (cuota) schedule and the header keyboard navigation
' of the AutoFactura form. All of it works through the form's controls and a few shared fields:
' EstadoDetalle/EstadoDetalle2 with Linea_2 choose between appending and editing, detPaganza
' inside myDataSet2 holds the schedule, and cuentacuota and CargarFormaPago carry the schedule's
' state between the panel handlers. For a product, the entered barcode is checked, looked up and
' loaded, and its last cost is converted between currencies when needed. Installments are either
' generated from the invoice total or typed row by row, then shown in DgCuotas. btAceptar only
' closes the panel once their sum equals the total.
Imports System.Data.SqlClient
Imports Stock.Funcion
Imports CrystalDecisions.Shared
Imports System.Math


Namespace Stock
Partial Public Class AutoFactura
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when the barcode box loses focus. The barcode is normalised, rejected if inactive or
    ''' already in the line detail, and its description, last cost, currency code and VAT percentage
    ''' are then loaded into the line fields.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        Dim Codigo As Int64
        Dim desProducto As String = ""


        If TextBox9.Text.Length = 0 Then
            Exit Sub
        Else
            ' Dashes become slashes and the text is trimmed before any lookup, so the stored codes
            ' are compared in that form.
            TextBox9.Text = Funcion.Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
            TextBox9.Text = Funcion.Cadenas.AllTrim(TextBox9.Text.ToString)


            ' A lookup result of 0 is treated as an inactive product and stops the handler before
            ' any field is filled.
            If sentFuncion.Validar_Tabla("PRODUCTOACTIVO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(EmpCodigo)) = 0 Then
                Dim Msj As String = "Producto no activo." & vbCrLf
                Msj &= "Verifique Archivos\Productos"
                Mensaje(Msj)
                TextBox9.Focus()
                Exit Sub
            End If

            ' The product is only looked up when no detail line is being edited.
            If EstadoDetalle = 0 Then

                Codigo = sentFuncion.Validar_Tabla("CODPRODUCTO",
                "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(EmpCodigo))

                TextBox10.Text = ""
                TextBox10.Tag = 0

                Dim X As Integer


                'Valido si no existe este codigo en el detalle
                If Codigo <> 0 Then
                    ' The duplicate check compares each detail row's "codigo" column with the
                    ' typed barcode. Rows are visited with X from 1, so X - 1 is the zero-based
                    ' row index.
                    With detCompra
                        For X = 1 To .Rows.Count
                            If EstadoDetalle = 2 And X <> Linea Then
                                If .Rows(X - 1).Item("codigo") = TextBox9.Text Then
                                    Mensaje("Ya existe este codigo en el detalle...!")
                                    TextBox9.Focus()
                                    Exit Sub
                                End If

                            Else

                                If EstadoDetalle = 0 Then
                                    If .Rows(X - 1).Item("codigo") = TextBox9.Text Then
                                        Mensaje("Ya existe este codigo en el detalle...!")
                                        TextBox9.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next

                        'FIN VALIDACION

                        Dim productoCompras As New DataSet

                        ' The product code is kept in the barcode box's Tag for later use.
                        TextBox9.Tag = Codigo
                        'DATOS COSTO y PRECIO DE VENTA PRIMARIOS 
                        TextBox10.DataBindings.Clear()
                        TxtMoneda4.DataBindings.Clear()
                        TxtMoneda6.DataBindings.Clear()
                        TxtMoneda17.DataBindings.Clear()

                        productoCompras.Dispose()
                        productoCompras.Clear()

                        productoCompras = sentCompras.Productos_Datos(Codigo, EmpCodigo)


                        ' The values reach the controls through temporary bindings to the first
                        ' row of the returned "Table". TextBox10 keeps its bindings, and its Tag
                        ' receives the product's currency code.
                        TextBox10.DataBindings.Add(New Binding("Text", productoCompras, "Table.DESPRODUCTO"))
                        TxtMoneda4.DataBindings.Add(New Binding("Text", productoCompras, "Table.ULTIMOCOSTO"))

                        TextBox10.DataBindings.Add(New Binding("Tag", productoCompras, "Table.CODMONEDA"))

                        TxtMoneda17.DataBindings.Add(New Binding("Text", productoCompras, "Table.PORCENTAJEIVA"))

                        ' The code relies on the binding having already pushed each value into
                        ' Text. Clearing the bindings here keeps those texts as plain values that
                        ' the user can edit.
                        TxtMoneda4.DataBindings.Clear()
                        TxtMoneda6.DataBindings.Clear()
                        TxtMoneda17.DataBindings.Clear()

                        TxtMoneda4.TextoText(TxtMoneda4.Text)
                        TxtMoneda6.TextoText(TxtMoneda6.Text)

                        ' When ao is set, the VAT percentage is forced to 0. This sends the line
                        ' total to TxtMoneda5 in txtmoneda4_Validated.
                        If ao Then
                            TxtMoneda17.TextoText(0)
                        Else
                            TxtMoneda17.TextoText(TxtMoneda17.Text)
                        End If


                        codmoneda = TextBox6.Tag  'PARA LA COTIZACION
                        ' This has to run before the comparison below, because it fills
                        ' TxtMoneda15 with the rate for the product's currency.
                        CotizacionMonedaProducto() 'Cargo la cotizacion en funcion de la moneda

                        ' If the product's currency (TextBox10.Tag) differs from TextBox6.Tag, the
                        ' last cost is converted as cost × TxtMoneda15 ÷ TxtMoneda1. For example,
                        ' a cost of 10 at a product rate of 40 with a rate of 1 in TxtMoneda1
                        ' becomes 400.
                        If TextBox10.Tag <> TextBox6.Tag Then

                            Dim precioUnit1 As Decimal = CDec(TxtMoneda4.Text)

                            Dim CotizacionVentaMP As Decimal = CDec(TxtMoneda15.Text)
                            Dim CotizacionVentaMC As Decimal = CDec(TxtMoneda1.Text)

                            Dim resultadoprecioUnit As New Decimal

                            resultadoprecioUnit = Decimal.Multiply(precioUnit1, CotizacionVentaMP)
                            resultadoprecioUnit = Decimal.Divide(resultadoprecioUnit, CotizacionVentaMC)

                            ' The converted cost is also kept in ultimoC as well as being shown.
                            ultimoC = resultadoprecioUnit
                            TxtMoneda4.Text = resultadoprecioUnit
                            TxtMoneda4.TextoText(TxtMoneda4.Text)
                        End If


                    End With

                Else
                    Mensaje("El codigo de producto no existe")
                    TextBox9.Focus()
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Loads the selling rate of the product's currency (TextBox10.Tag) on the document date
    ''' (TextBox5) into TxtMoneda15. It uses the same bind-then-clear read as the product fields,
    ''' and TextoSQL then reformats the value.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim VerCotizacion As New DataSet
        VerCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", VerCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Recomputes the line amount as quantity × unit price, with empty fields treated as 0 so the
    ''' Decimal conversions succeed. With quantity 3 and price 12.50 the 37.50 goes to TxtMoneda5
    ''' when the VAT percentage is 0. Otherwise it goes to TxtMoneda6, and the other box is zeroed.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = 0
        End If

        Dim X, Y As Decimal

        X = TxtMoneda3.Text  'cantidad
        Y = TxtMoneda4.Text  'precio unitario

        If TxtMoneda17.Text = 0 Then

            TxtMoneda5.TextoText(X * Y)
            TxtMoneda6.Text = 0


        Else
            TxtMoneda5.Text = 0

            TxtMoneda6.TextoText(X * Y)

        End If


    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda11. Only a NUL character gets a KeyAscii of 0, so no ordinary key is
    ''' suppressed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

#Region "CUOTAS"

    ''' <summary>
    ''' Resets the installment panel: the count goes to 0, the first due date defaults to the
    ''' document date plus 30 days, the entry fields and the sum box are blanked, and focus returns
    ''' to the count.
    ''' </summary>
    Private Sub limpiaFormaPago()
        NumericUpDown1.Value = 0
        TextBox22.Text = CDate(TextBox5.Text).AddDays(30)

        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Focus()

    End Sub


    ''' <summary>
    ''' Blanks only the three installment entry fields. The schedule and its sum are left as they
    ''' are.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub


    ''' <summary>
    ''' textfocus2 acts as a relay driven by its Text. TextBox25's Enter key sets "linea" and
    ''' focuses it, the current row is added, and Text then becomes "agregarcuotas()". The second If
    ''' therefore runs in the same call to clear the fields for the next installment.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus

        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Replaces detPaganza with a new, empty table that is not attached to any DataSet.
    ''' MakeDataSetPaganza adds it to myDataSet2 on first use. Lin and Cuota are Int64, while
    ''' Importe and Vencimiento hold formatted text.
    ''' </summary>
    Private Function MakeTableFpago()
        detPaganza = New DataTable("detPaganza")

        Dim col1, col2, col3, col4 As DataColumn

        col1 = New DataColumn("Lin", GetType(Int64))
        col2 = New DataColumn("Cuota", GetType(Int64))
        col3 = New DataColumn("Importe", GetType(String))
        col4 = New DataColumn("Vencimiento", GetType(String))

        detPaganza.Columns.Add(col1)
        detPaganza.Columns.Add(col2)
        detPaganza.Columns.Add(col3)
        detPaganza.Columns.Add(col4)

    End Function

    ''' <summary>
    ''' Writes the entry fields into detPaganza. When EstadoDetalle2 is 2, it overwrites row Linea_2
    ''' (1-based) and then leaves edit mode. Otherwise it appends a row whose Lin is the new row
    ''' count and whose Cuota defaults to that Lin when left blank.
    ''' </summary>
    Private Function MakeDataSetPaganza()


        Dim Cuota As Int64 = CInt(TxtMoneda16.Text)
        Dim importe As Decimal = CDec(TxtMoneda13.Text)

        If myDataSet2.Tables.Contains("detPaganza") = False Then
            myDataSet2.Tables.Add(detPaganza)
        End If

        ' The amount is formatted before it is stored, so Importe keeps the formatted text.
        TxtMoneda13.TextoText(TxtMoneda13.Text)

        If EstadoDetalle2 = 2 Then

            detPaganza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detPaganza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detPaganza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text


            ' Resetting both values makes the next write an append again.
            Linea_2 = 0
            EstadoDetalle2 = 0

        Else

            Dim Linea As Integer
            Dim NuevaFila As DataRow
            Linea = detPaganza.Rows.Count + 1
            NuevaFila = detPaganza.NewRow

            NuevaFila.Item("Lin") = Linea
            detPaganza.Rows.Add(NuevaFila)

            detPaganza.Rows(Linea - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", Linea, TxtMoneda16.Text)
            detPaganza.Rows(Linea - 1).Item("Importe") = TxtMoneda13.Text
            detPaganza.Rows(Linea - 1).Item("Vencimiento") = TextBox25.Text


        End If

    End Function

    ''' <summary>
    ''' Builds the grid style for the detPaganza table, since MappingName must equal the table name
    ''' for it to apply. It replaces any earlier style and makes DgCuotas read-only, so rows are
    ''' edited only through the entry fields.
    ''' </summary>
    Private Function MakeDataStylePaganza()

        Dim tableStyle As New DataGridTableStyle
        Dim Columna As DataGridTextBoxColumn

        tableStyle.MappingName = "detPaganza"
        tableStyle.AlternatingBackColor = Color.LightGray

        ''''''''''''''''''''
        'Crea las columnas
        ''''''''''''''''''''

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Lin"
        Columna.HeaderText = "Lin"
        Columna.Width = 20
        tableStyle.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cuota"
        Columna.HeaderText = "Cuota"
        Columna.Width = 40
        tableStyle.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Importe"
        Columna.HeaderText = "Importe"
        Columna.Width = 110
        tableStyle.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Vencimiento"
        Columna.HeaderText = "Vencimiento"
        Columna.Width = 90
        tableStyle.GridColumnStyles.Add(Columna)
        tableStyle.SelectionBackColor = Color.PaleGreen


        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(tableStyle)


    End Function

    ''' <summary>
    ''' Clears the entry fields and puts the cursor on the installment number, ready for the next
    ''' row.
    ''' </summary>
    Private Function agregarcuotas()
        limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Copies row Linea_2 back into the entry fields and enters edit mode, so the next
    ''' MakeDataSetPaganza overwrites that row.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' An installment needs both an amount and a due date. If either is missing, nothing is
    ''' written.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda16.Focus()
            Exit Function
        End If

        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If

        ' After the row is written, the style and the data source are reapplied so the grid shows
        ' the table even if it was only just added to myDataSet2.
        MakeDataSetPaganza()
        MakeDataStylePaganza()
        DgCuotas.DataSource = myDataSet2.tables("detPaganza")
        MakeTotalesPaganzas()

    End Function

    ''' <summary>
    ''' Rebuilds the whole schedule from the count in NumericUpDown1, the first due date in
    ''' TextBox22 and the total in TxtMoneda12. Each installment is due one month after the previous
    ''' one, and any rounding gap is absorbed by a single row.
    ''' </summary>
    Private Function GeneraCuotas()
        Dim Ncuotas As Integer
        Dim cu As Integer
        Dim vtos As Date
        Dim imp As Decimal
        Dim Importetotal As Decimal

        ' A fresh DataSet and table mean any rows typed earlier are discarded.
        myDataSet2 = New DataSet


        MakeTableFpago() 'Armando tabla detPaganza

        limpiardetallepago()
        Ncuotas = NumericUpDown1.Value
        vtos = CDate(TextBox22.Text) 'Vencimiento1
        If Ncuotas = 0 Then
            imp = CDec(TxtMoneda12.Text) 'Total
        Else
            ' Each share is total ÷ count, rounded to candecimales with Math.Round's default
            ' midpoint-to-even rule. For example, 100 over 3 installments at 2 decimals gives
            ' 33.33.
            imp = CDec(Round(CDbl(TxtMoneda12.Text) / Ncuotas, candecimales))   'Total
        End If

        If Ncuotas = 0 Then

            ' With a count of 0 the loop runs once for cu = 0, giving a single installment
            ' numbered 0 for the full total. cuentacuota records this case as 1.
            For cu = 0 To Ncuotas
                TxtMoneda16.Text = cu
                TxtMoneda13.Text = imp
                TextBox25.Text = vtos
                vtos = vtos.AddMonths(1)
                Importetotal = Importetotal + imp
                MakeDataSetPaganza()
                limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For cu = 1 To Ncuotas
                TxtMoneda16.Text = cu
                TxtMoneda13.Text = imp
                TextBox25.Text = vtos
                vtos = vtos.AddMonths(1)
                Importetotal = Importetotal + imp
                MakeDataSetPaganza()
                limpiardetallepago()
            Next

            cuentacuota = Ncuotas

        End If

        ' Rounding can leave the sum off the total. For 100 ÷ 3, the sum of 99.99 is short, so row
        ' 0 gets the missing 0.01 and becomes 33.34. For 200 ÷ 3, the shares of 66.67 sum to
        ' 200.01, so the last row loses 0.01 and becomes 66.66.
        If Importetotal > 0 Then
            Dim totalnc As Decimal = CDec(TxtMoneda12.Text)
            If Importetotal <> totalnc Then
                If Importetotal > totalnc Then
                    TxtMoneda13.Text = detPaganza.Rows(Ncuotas - 1).Item("Importe") - (Importetotal - totalnc)
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(Ncuotas - 1).Item("Importe") = TxtMoneda13.Text
                Else
                    TxtMoneda13.Text = detPaganza.Rows(0).Item("Importe") + (totalnc - Importetotal)
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If

                ' The entry field is blanked and the sum is recounted from the stored rows, so
                ' TxtMoneda14 reflects the adjusted amounts.
                TxtMoneda13.Text = " "
                Importetotal = 0
                For cu = 1 To Ncuotas
                    Importetotal = Importetotal + detPaganza.Rows(cu - 1).Item("Importe")
                Next
            End If
        End If

        MakeDataStylePaganza()
        DgCuotas.DataSource = myDataSet2.tables("detPaganza")

        ' TxtMoneda14 holds the installment sum that btAceptar compares with the invoice total.
        TxtMoneda14.Text = Importetotal
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Function

    ''' <summary>
    ''' Enter in the due-date box starts the textfocus2 relay, which saves the current installment.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter on the first due date jumps to the accept button.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Only digits, Enter and Backspace get through, because any other key has KeyAscii set to 0
    ''' and is marked handled. Enter moves on to the first due date.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim validos As Object = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(validos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

        ' NumericUpDown1_Validated is called directly on every key press, including suppressed
        ' keys.
        NumericUpDown1_Validated(sender, e)
    End Sub


    ''' <summary>
    ''' Clicking a grid row reads its Lin value from column 0 into Linea_2 and loads that row for
    ''' editing. This works because Lin equals the row's 1-based position for rows appended here. If
    ''' the lookup throws, the empty Catch ends the handler without loading anything.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim hti As System.Windows.Forms.DataGrid.HitTestInfo
            hti = CType(sender, DataGrid).HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(hti.Row, 0)
            DgCuotas.[Select](hti.Row)
            CargarLinea2()
        Catch
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Works like cargardetalle2 but puts the cursor on the amount, so an edit usually starts
    ''' there.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2

    End Sub

    ''' <summary>
    ''' Enter moves from the installment number to its amount.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter moves from the amount to the due date.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Accepts the schedule only when it has rows and its sum in TxtMoneda14 exactly equals the
    ''' invoice total in TxtMoneda12.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click

        Dim cuotas As Integer
        cuotas = detPaganza.Rows.Count
        ' With no rows the handler stops after the first message. Either failure sets CargarFormaPago to 2.
        If detPaganza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
            Exit Sub

        End If

        Dim totCuotas, totFactura As Decimal
        totCuotas = CDec(TxtMoneda14.Text)
        totFactura = CDec(TxtMoneda12.Text)
        If totCuotas <> totFactura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        ' This handler never sets CargarFormaPago to 3 itself. The panel closes only if the value
        ' was already 3 beforehand and neither check failed.
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Closes the installment panel and marks the payment form as loaded.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()

        ' While the save button still reads "&Grabar", the schedule is discarded. The new DataSet
        ' contains no table by that name, so the grid gets no data source until MakeDataSetPaganza
        ' attaches the fresh table.
        If cmdGrabar.Text = "&Grabar" Then

            MakeTableFpago()
            MakeDataStylePaganza()
            myDataSet2 = New DataSet("detPaganza")
            DgCuotas.DataSource = myDataSet2.tables("detPaganza")

        End If

        EstadoDetalle2 = 0
    End Sub

    ''' <summary>
    ''' Checking this option opens the installment panel and disables the others. Unchecking it
    ''' while the save button reads "&amp;Grabar" discards the schedule and hides the panel.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click


        If RadioButton2.Checked Then


            DehabilitarPaneles()
            Panel1.Visible = True

            ' If a schedule already exists, its count is restored. A cuentacuota of 1 is shown as
            ' 0, matching GeneraCuotas, where a count of 0 produces one installment. The first due
            ' date comes from fechaPV.
            If cuentacuota > 0 Then
                MakeTotalesPaganzas()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                TextBox22.Text = fechaPV
                btAceptar.Focus()
            Else
                ' With no schedule yet, the first due date defaults to the document date plus 30
                ' days. The first three characters of the count are selected so typing replaces
                ' them.
                TextBox22.Text = CDate(TextBox5.Text).AddDays(30)
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)
            End If


        Else
            If cmdGrabar.Text = "&Grabar" Then

                MakeTableFpago()
                MakeDataStylePaganza()
                myDataSet2 = New DataSet("detPaganza")
                DgCuotas.DataSource = myDataSet2.tables("detPaganza")

                limpiaFormaPago()
                Panel1.Visible = False

            End If

        End If

    End Sub
#End Region

#Region "ENTER COMO TABULADOR"
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus between the header fields as an alternative to Tab.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtSucursalCob.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                txtSucursalCob.Focus()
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
    ''' Checks the document date only while saving is enabled. A valid date is rewritten in the
    ''' current culture's date format. A blank value also fails IsDate, so it gets both messages.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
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

    ''' <summary>
    ''' Up returns to the date and Down goes to the first rate box.
    ''' </summary>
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

    ''' <summary>
    ''' Up returns to TextBox6 and Down goes to TxtMoneda2.
    ''' </summary>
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

#End Region
End Class
End Namespace
