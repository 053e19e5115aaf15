' Manages a form's detail grid: loading a clicked line into the edit fields, validating and adding
' lines, deleting and renumbering them, and keeping the quantity and money totals current. The
' rows live in the shared table detAjustes. Two shared fields tie the grid handlers to the
' validation code: Linea is the 1-based selected line, or 0 for none, and EstadoDetalle is 2 while
' a loaded line is edited and 0 after a delete. A hidden text box, txtFocus, passes short command
' strings between focus events and agregarDetalle, so a failed validation can stop the steps that
' follow. Key handlers move focus between the detail fields with Enter and the arrow keys.
Namespace Stock
Partial Public Class PedidoTransferencia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies row Linea - 1 into the edit fields, so Linea must be between 1 and the row count. The
    ''' product key goes into TextBox9.Tag, which the roll queries in TxtMoneda5_Validated use.
    ''' Setting EstadoDetalle to 2 makes the duplicate check there skip this line, so it does not
    ''' match itself.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detAjustes.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = detAjustes.Rows(Linea - 1).Item("CodProducto")
        TextBox2.Text = detAjustes.Rows(Linea - 1).Item("EstadoStock")
        TextBox10.Text = detAjustes.Rows(Linea - 1).Item("Descripcion")
        TxtMoneda3.TextoSQL(CType(detAjustes.Rows(Linea - 1).Item("Cantidad"), Decimal))
        TxtMoneda4.TextoSQL(CType(detAjustes.Rows(Linea - 1).Item("Costo"), Decimal))
        TxtMoneda5.TextoSQL(CType(detAjustes.Rows(Linea - 1).Item("Nrorollo"), Decimal))
        TxtMoneda18.TextoSQL(CType(detAjustes.Rows(Linea - 1).Item("UltimoCosto"), Decimal))
        TxtMoneda19.TextoSQL(CType(detAjustes.Rows(Linea - 1).Item("CostoPromedio"), Decimal))
        TxtMoneda6.TextoSQL(CType(detAjustes.Rows(Linea - 1).Item("Total"), Decimal))

        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Rejects the line when there is no product or the quantity is zero or not numeric. Each
    ''' rejection writes "nolimpia" into txtFocus, which txtFocus_GotFocus checks so it does not go
    ''' on to add a new line. On success it rebuilds the data and grid style through MakeDataSet and
    ''' MakeDataStyle, clears the edit fields and rebinds the grid.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            txtFocus.Text = "nolimpia"
            TextBox9.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        Else

            If CType(TxtMoneda3.Text, Decimal) = 0 Then
                Mensaje("Ingrese la cantidad", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
                Exit Sub
            End If

        End If

        For i As Long = 1 To detAjustes.Rows.Count
            If EstadoDetalle = 2 And Not i = Linea Then

            Else
                If EstadoDetalle = 0 Then

                End If
            End If
        Next

        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()

        ' With no rows the grid is unbound and both radio buttons are enabled again. Once any line
        ' exists the radio choice is locked and the grid cursor moves to the last row.
        If detAjustes.Rows.Count <= 0 Then

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True

        Else

            dgDetalle.DataSource = detAjustes
            Dim c As New DataGridCell(detAjustes.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = c
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Works only when a line is selected (Linea not 0) and the user confirms. The zero-based index
    ''' is taken before Linea is cleared, so the selection is gone even if the delete throws.
    ''' </summary>
    Private Sub EliminarDetalle()

        Dim codigo, i As Integer
        Dim ds As DataSet

        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                ds = New DataSet()
                codigo = Linea - 1
                Linea = 0
                Try
                    detAjustes.Rows(codigo).Delete()

                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)

                End Try

                For i = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(i).Item("Lin") = i + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                ' Declining the prompt only unselects the grid row; the edit fields are still
                ' cleared below.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If

        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim c As New DataGridCell(detAjustes.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = c
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' While cmdGrabar is disabled, a click only moves focus to cmdNuevo. Otherwise the value in
    ''' column 0 of the clicked row becomes Linea and that row is loaded into the edit fields. Any
    ''' exception, such as from a click that hits no data row, is ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim myDataGrid As DataGrid = sender
            Dim myHitTestInfo As DataGrid.HitTestInfo
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(myHitTestInfo.Row, 0)
            dgDetalle.Select(myHitTestInfo.Row)

            CargarLinea()
        Catch


        Finally

        End Try

    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sums Total and Cantidad over every row. For rows with Total 100 and 50.5 and Cantidad 2 and
    ''' 3, the footers show 150.5 and 5. Each sum is written raw to Text and then passed through
    ''' TextoSQL.
    ''' </summary>
    Private Sub MakeTotales()

        Dim TotalGeneral, Total As Decimal
        Dim cantidadtotal As Decimal

        TotalGeneral = 0
        cantidadtotal = 0
        For i As Integer = 1 To detAjustes.Rows.Count

            Total = CType(detAjustes.Rows(i - 1).Item("Total"), Decimal)
            TotalGeneral = TotalGeneral + Total
            cantidadtotal = cantidadtotal + CType(detAjustes.Rows(i - 1).Item("Cantidad"), Decimal)


        Next
        TxtMoneda12.Text = TotalGeneral
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda7.Text = cantidadtotal
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

    End Sub

    ''' <summary>
    ''' Acts on the command string in txtFocus. "linea" switches it to "agregarNuevoDetalle()" and
    ''' runs agregarDetalle. If validation there wrote "nolimpia", the handler stops. Otherwise the
    ''' string still reads "agregarNuevoDetalle()" unless something else changed it, so the second
    ''' block also runs agregarNuevoDetalle. The order of the checks matters, because each block can
    ''' change the text the next one tests.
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

        If txtFocus.Text = "nolimpia" Then TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' Shared by both radio buttons; while cmdGrabar is enabled, a click sends focus back to the
    ''' product code field.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' F9 opens the product search on PRODUCTOS, with the original code and the entry date as extra
    ''' columns; the date uses SQL Server style 103, day/month/year.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
            "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", _
            "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TxtMoneda15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda15.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.TextChanged

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub txtFocus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TxtMoneda12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.Validated

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Label29_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label29.Click

    End Sub

    ''' <summary>
    ''' Key code 38 is the Up arrow and 40 the Down arrow. Up returns to the product code and Down
    ''' moves to the quantity.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
                Exit Sub


            Case 40
                TxtMoneda3.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to the quantity field; a character code of 0 is swallowed.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim tecla As Short

        tecla = Asc(e.KeyChar)
        If tecla = 13 Then TxtMoneda3.Focus()

        If tecla = 0 Then e.Handled = True

    End Sub



    Private Sub TxtMoneda5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Rejects an empty, zero or non-numeric roll number and keeps focus on the field. The number
    ''' is formatted with the invariant culture, so the SQL text uses a period as the decimal
    ''' separator whatever the machine's culture.
    ''' </summary>
    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated

        Dim nroRollo As Decimal

        If TxtMoneda5.Text = "" Or TxtMoneda5.Text = "0" Or Not Decimal.TryParse(TxtMoneda5.Text, nroRollo) Then
            Mensaje("Tiene que tener valor", WinPopup1)
            TxtMoneda5.Focus()
            Exit Sub
        End If

        Dim rolloSQL As String = nroRollo.ToString(System.Globalization.CultureInfo.InvariantCulture)

        Dim Cod As Long
        Dim El As Long
        Dim i As Integer
        Dim ExistenciaR As Decimal


        'Averigua si el Rollo existe en otro ajuste
        Cod = sentFuncion.ExecuteScalar("SELECT TOP 1 ISNULL(CODAJUSTE,0) FROM AJUSTEDETALLE WHERE NROROLLO=" & rolloSQL & " and CODPRODUCTO= " & TextBox9.Tag & "")

        ' A match in another stored adjustment only shows a warning with that adjustment's number,
        ' and validation goes on.
        If Cod > 0 Then
            El = sentFuncion.ExecuteScalar("SELECT NUMAJUSTE FROM AJUSTE WHERE CODAJUSTE=" & Cod & "")
            Mensaje("Este producto con este Nro de Rollo ya existe en el Ajuste: " & El & "", WinPopup1)

        End If

        ' The same product code and roll number already in the grid ends validation. The check
        ' runs only when EstadoDetalle is 0, or when it is 2 and the row is not Linea, the line
        ' being edited.
        For i = 1 To detAjustes.Rows.Count

            If EstadoDetalle = 2 And Not i = Linea Then
                If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text And TxtMoneda5.Text = detAjustes.Rows(i - 1).Item("Nrorollo") Then
                    Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text And TxtMoneda5.Text = detAjustes.Rows(i - 1).Item("Nrorollo") Then
                        Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

            End If
        Next


        'Averigua si el Rollo ya no tiene Existencia
        ExistenciaR = sentFuncion.ExecuteScalar("SELECT TOP 1 ISNULL(CANTIDAD,0) FROM PRODUCTOSUCURSAL WHERE NROROLLO=" & rolloSQL & " and CODPRODUCTO= " & TextBox9.Tag & " AND CODSUCURSAL = " & SucCodigo & "")

        ' Stock is looked up for branch SucCodigo only. When the roll has no positive quantity
        ' there, TextBox2 (the field loaded from EstadoStock) is set to 0 and gets focus.
        If Not ExistenciaR > 0 Then
            Mensaje("Ya rollo ya no tiene existencia...!", WinPopup1)
            TextBox2.Text = 0
            TextBox2.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Up arrow goes to the product code and Down arrow to the quantity, as in the roll number
    ''' field.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
                Exit Sub


            Case 40
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub Label15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label15.Click

    End Sub

    Private Sub Volcar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    ''' <summary>
    ''' Enter here moves to the roll number field, whose own Enter moves to the quantity, giving the
    ''' entry order stock state, roll, quantity.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short

        tecla = Asc(e.KeyChar)
        If tecla = 13 Then TxtMoneda5.Focus()

        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged


    End Sub

    Private Sub Volcar2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseHover

    End Sub
End Class
End Namespace
