' Handles the detail grid and price fields of the Donacion form: deleting and renumbering detail
' lines, choosing a line with the mouse, totalling line amounts and filling a price from price
' lists or from product data with VAT added. The detAjustes table, the 1-based Linea selected by a
' grid click and the Enabled state of cmdGrabar are shared by these routines. cmdGrabar.Enabled
' works as the edit-mode switch: when it is False, grid clicks and some keys only move focus to
' cmdNuevo. Typed keys mostly move focus from field to field, so Enter and the arrow keys follow a
' fixed field order.
Imports Funcion.Funcion
Imports SentApoyoSocial
Namespace Stock
Partial Public Class Donacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copy of Linea taken when a grid line is clicked, so the chosen line number stays available
    ''' after Linea is reset to 0.
    ''' </summary>
    Dim Lineadon As Integer
    ''' <summary>
    ''' Price rows for the product from the last SugerirPrecio call, with one row for each list,
    ''' currency and branch combination.
    ''' </summary>
    Dim detPrecio As DataTable

    ''' <summary>
    ''' Deletes the selected line only when Linea is nonzero and the user confirms. The grid is
    ''' refreshed either way.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim respuesta As MsgBoxResult
            respuesta = MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste")
            If respuesta = MsgBoxResult.Yes Then
                Dim dtsLinea As New DataSet
                Dim fila, i As Integer
                ' Linea is the 1-based Lin value shown in grid column 0, so the row index is one
                ' less. Setting Linea to 0 right away stops a second call from deleting another
                ' row.
                fila = Linea - 1
                Linea = 0
                Try
                    detAjustes.Rows(fila).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                i = 0
                While i <= detAjustes.Rows.Count - 1
                    detAjustes.Rows(i).Item("Lin") = i + 1
                    i = i + 1
                End While
                EstadoDetalle = 0
            Else

                ' On "No" the highlight is removed so the line no longer looks selected.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                txtNumSucursal.Focus()

            End If
            limpiarDetalle()
        End If
        ' When rows remain, the grid is rebound and the current cell moves to the last row. When
        ' no rows remain, the table styles and the source are cleared so an empty grid shows no
        ' stale columns.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim fila As Integer
            fila = detAjustes.Rows.Count - 1
            Dim currentCell As DataGridCell = New DataGridCell(fila, 0)
            dgDetalle.CurrentCell = currentCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        txtNumSucursal.Focus()
    End Sub
    ''' <summary>
    ''' Loads the clicked line into the entry fields, but only in edit mode.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else

            ' A click away from a data row makes the lookup throw. The empty Catch ignores this,
            ' and Linea keeps whatever value it had.
            Try
                Dim myDataBoxGrid As DataGrid = CType(sender, DataGrid)
                Dim myHitTest As DataGrid.HitTestInfo
                ' The hit test turns the mouse position into a grid row. Column 0 of that row
                ' holds the Lin number, which becomes Linea.
                myHitTest = myDataBoxGrid.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(myHitTest.Row, 0)

                Lineadon = Linea
                dgDetalle.Select(myHitTest.Row)
                CargarLinea()
            Catch
            Finally

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Scrolling moves focus to TextBox9 in edit mode and to cmdNuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Copies the amount in TxtMoneda5 into TxtMoneda19, sums every Monto into TxtMoneda6 and puts
    ''' the difference into TxtMoneda12. For example, 1000 with lines of 200 and 150 gives 350 and
    ''' 650.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Valor As Decimal
        Dim Total As Decimal
        Dim i As Integer

        TxtMoneda19.Text = TxtMoneda5.Text
        ' The loop runs 1..Count and reads row i - 1. With no rows the total stays 0, so
        ' TxtMoneda12 equals the amount.
        For i = 1 To detAjustes.Rows.Count
            Valor = CDec(detAjustes.Rows(i - 1).Item("Monto"))
            Total = Total + Valor
        Next
        TxtMoneda6.Text = Total
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)

        Dim Importe As Decimal
        Dim descuento As Decimal
        Importe = CDec(TxtMoneda19.Text)
        descuento = CDec(TxtMoneda6.Text)
        TxtMoneda12.Text = Importe - descuento
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    ''' <summary>
    ''' The text of txtFocus acts as a command that other code sets before moving focus here.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' The text is changed before agregarDetalle runs. Unless agregarDetalle sets it to
            ' "nolimpia", the next check sees "agregarNuevoDetalle()" and runs agregarNuevoDetalle
            ' in this same event.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' "nolimpia" stops here, so agregarNuevoDetalle is skipped.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            txtNumSucursal.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            txtNumSucursal.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            txtNumSucursal.Focus()
        End If
    End Sub

    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F9 opens the product search. This method has no Handles clause, so it only runs where a
    ''' handler is attached to it elsewhere.
    ''' </summary>
    Private Sub Opciones(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1I)
        End If
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' "*" (code 42) opens the product lookup in edit mode, and Enter moves on to Fecha4.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", " PRODUCTOACTIVO = 1 AND CODFAMILIA = 8 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                ' A nonzero key from the lookup means a product was chosen. Its key, code and
                ' description then go into Tag, Text and Label7.
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
                End If
            End If
            ' Marking the key handled keeps the "*" out of the code box.
            e.Handled = True
        End If
        If keyAscii = 13 Then
            Fecha4.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Finds the first sale price that matches, trying looser conditions in up to five passes over
    ''' detPrecio. Pass 1 needs the list, the currency in TextBox6.Tag and the branch in
    ''' txtNumSucursal.Tag. Pass 2 drops the branch.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim intContador As Integer
        Dim intPrecio As Integer
        Dim decPrecioSugerido As Decimal

        Dim dtsPrecio As DataSet
        Dim CodigoMonedaProducto, CodigoListadePrecio As Long


        CodigoListadePrecio = CODIGO_LISTA
        dtsPrecio = sentApoyoSocial.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = dtsPrecio.Tables("Table")
        decPrecioSugerido = 0
        Dim PrecioLista As String
        intPrecio = 1
        Do
            For intContador = 0 To detPrecio.Rows.Count - 1
                'Lista de precio por sucursal y por listadeprecio .  intPrecio = 1  Y  POR MONEDA
                CodigoMonedaProducto = detPrecio.Rows(intContador).Item("codmoneda")
                Dim CodLista As Decimal
                CodLista = detPrecio.Rows(intContador).Item("codlista")
                ' A match sets intPrecio to 6. Later rows in the same pass then match no Case, so
                ' the first matching row wins, and the increment to 7 ends the Do loop.
                Select Case intPrecio
                    Case 1
                        If detPrecio.Rows(intContador).Item("codlista") = CodigoListadePrecio And detPrecio.Rows(intContador).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(intContador).Item("CODSUCURSAL") = txtNumSucursal.Tag Then
                            PrecioLista = detPrecio.Rows(intContador).Item("precioventa")
                            decPrecioSugerido = CDec(PrecioLista)
                            intPrecio = 6
                        End If
                    Case 2
                        If detPrecio.Rows(intContador).Item("CODLISTA") = CodigoListadePrecio And detPrecio.Rows(intContador).Item("codmoneda") = TextBox6.Tag Then
                            PrecioLista = detPrecio.Rows(intContador).Item("precioventa")
                            decPrecioSugerido = CDec(PrecioLista)
                            intPrecio = 6
                        End If
                    ' Passes 3 to 5 can end the search but never set a price, so after them the
                    ' suggestion stays 0. For example, a row with the right list but another
                    ' currency stops pass 5 and leaves 0 in TxtMoneda19.
                    Case 3
                        If detPrecio.Rows(intContador).Item("CODLISTA") = CodigoListadePrecio And detPrecio.Rows(intContador).Item("codmoneda") = TextBox6.Tag Then
                            intPrecio = 6
                        End If
                    Case 4
                        If detPrecio.Rows(intContador).Item("CODLISTA") = CodigoListadePrecio And detPrecio.Rows(intContador).Item("codmoneda") = TextBox6.Tag Then
                            intPrecio = 6
                        End If
                    Case 5
                        If detPrecio.Rows(intContador).Item("CODLISTA") = CodigoListadePrecio Then
                            intPrecio = 6
                        End If
                End Select

            Next
            intPrecio = intPrecio + 1
        Loop While intPrecio <= 5


        ' Nothing matched in passes 1 or 2, so TxtMoneda19 shows 0.
        TxtMoneda19.Text = decPrecioSugerido
        Dim valor As Decimal
        valor = TxtMoneda19.Text
        TxtMoneda19.TextoSQL(valor)

    End Sub
    ''' <summary>
    ''' Up goes back to txtNumSucursal and Down goes on to Fecha4.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                Fecha4.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' First reports the result of the dependent-code validation for TextBox2, then fills Tag with
    ''' the product key and Label7 with the description, both looked up by bar code.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> "" Or TextBox2.Text.Trim = "" Then
            Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label7, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", Principal.EmpCodigo), Nothing)
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", " PRODUCTOS", "CODIGOBARRA", TextBox2.Text, Principal.EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox2.Text, Principal.EmpCodigo)
            ' The lookup returns "0" when no product matches. The label is cleared instead of
            ' showing it.
            If Label7.Text = "0" Then
                Label7.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ImprimirComprobante()
    End Sub

    Private Sub txtNumSucursal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to cmdGrabar in edit mode and to cmdNuevo otherwise. It is then zeroed so the
    ''' check below marks it handled and it is not processed further.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down are marked handled before focus moves, so the text box does not act on them
    ''' itself.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            e.Handled = True
            txtNumSucursal.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Reads the first product row through temporary bindings, then writes the price with VAT into
    ''' TxtMoneda19.
    ''' </summary>
    Private Sub verPrecio()
        Dim dtsPrecio As New DataSet
        Dim dtsProducto As New DataSet
        dtsPrecio.Dispose()
        dtsPrecio.Clear()
        dtsPrecio = sentApoyoSocial.Productos_Datos(TextBox2.Tag, Principal.EmpCodigo, Principal.SucCodigo, 1, 1)
        ' Old bindings are cleared first, because Add throws if the Text property is already
        ' bound. They are cleared again at the end so later edits are not overwritten from the
        ' dataset.
        Call LimpiarDatabindsMoneda()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dtsPrecio, "Table.PORCENTAJEIVA"))
        TxtMoneda18.DataBindings.Add(New Binding("Text", dtsPrecio, "Table.COHEFICIENTEIVA"))
        TxtMoneda19.DataBindings.Add(New Binding("Text", dtsPrecio, "Table.PRECIOVENTA"))
        Dim PrecioVtaSinIVA As Decimal
        Dim PrecioVtaConIVA As Decimal
        Dim IVA As Decimal
        PrecioVtaSinIVA = CDec(TxtMoneda19.Text)
        ' CALCIVA = 0 uses PORCENTAJEIVA, and any other value uses COHEFICIENTEIVA. Either way the
        ' value is taken as a percent: 100 with 21 gives 100 + 2100 / 100 = 121.
        If Principal.CALCIVA = 0 Then
            IVA = CDec(TxtMoneda15.Text)
        Else
            IVA = CDec(TxtMoneda18.Text)
        End If
        PrecioVtaConIVA = PrecioVtaSinIVA + ((PrecioVtaSinIVA * IVA) / 100)
        ' The price goes through sentFuncion.Ajuste with 2, then is rounded to Candecimales
        ' places.
        PrecioVtaConIVA = sentFuncion.Ajuste(PrecioVtaConIVA, 2)
        PrecioVtaConIVA = Math.Round(PrecioVtaConIVA, Candecimales)
        TxtMoneda19.Text = PrecioVtaConIVA
        TxtMoneda19.TextoSQL(PrecioVtaConIVA)
        Call LimpiarDatabindsMoneda()
    End Sub
    Private Sub Textbox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    ''' <summary>
    ''' Up goes to Fecha1 and Down goes to TxtMoneda5.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda5.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            txtNumSucursal.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate


    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click
    End Sub

    ''' <summary>
    ''' An empty box leaves TxtMoneda19 unchanged. Otherwise TxtMoneda19 takes the same amount that
    ''' MakeTotales later uses.
    ''' </summary>
    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        If TxtMoneda5.Text <> "" Then
            TxtMoneda19.Text = TxtMoneda5.Text
        End If
    End Sub

    Private Sub TxtMoneda8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda8.Validated

    End Sub

    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda9.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda8.TextChanged

    End Sub

    Private Sub TxtMoneda9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda9.TextChanged

    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the field's own validation message first, then rejects a Fecha2 earlier than Fecha1
    ''' and returns focus to Fecha2.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, WinPopup1)
        If CDate(Fecha2.Text) < CDate(Fecha1.Text) Then
            Mensaje("La fecha de vencimiento no debe ser menor al fecha de emision", Nothing)
            Fecha2.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje, WinPopup1)
    End Sub

    ''' <summary>
    ''' Uses the same rule for the second pair of dates: Fecha4 may not be earlier than Fecha3.
    ''' </summary>
    Private Sub Fecha4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.Validated
        Mensaje(Fecha4.Mensaje, WinPopup1)
        If CDate(Fecha4.Text) < CDate(Fecha3.Text) Then
            Mensaje("La fecha de vencimiento no debe ser menor al fecha de emision", Nothing)
            Fecha4.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TxtMoneda10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub
End Class
End Namespace
