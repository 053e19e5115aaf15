' Handles keyboard entry, focus movement and the card and range panels of the Ventas_modifica
' sales-edit form. KeyPress handlers filter characters, turn Enter into a jump to the next field
' or to the payment tab, and turn '*' into a lookup or autofill. KeyDown handlers chain the Up and
' Down arrows through fixed rings of fields. Range entry flows from TextBox5 and TextBox20 through
' cmdAceptarTarjeta_Click, which validates against detTarjeta and CantidadAux and then calls
' CargarTarjetas and GenerarTarjetas. Linea_3 (the 1-based line of the grid row last clicked) and
' EstadoDetalle3 (2 after a row is loaded, 0 after a delete or rejection) are shared by the
' grid-click, delete and accept paths.
Imports System.Data.SqlClient
Imports SentVentas.Ventas
Imports Funcion.FuncionesSql
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Accepts only digits, '/', '*', backspace, Enter and space; any other character is mapped to
    ''' Key 0 and swallowed at the end. Enter moves to the accept button on TabPage2, and '*'
    ''' replaces the text with funFecha()'s result instead of typing the star.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        Dim stringresul As String = "0123456789/*" & Chr(8) & Chr(13) & " "
        If InStr(stringresul, Chr(Key)) = 0 Then Key = 0
        If Key = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If Key = 42 Then
            TextBox28.Text = funFecha()
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Characters outside StringCadena are swallowed. '*' opens the TIPOTARJETA lookup. A returned
    ''' key of "0" means nothing was chosen and the field is left as it was. Otherwise the numeric
    ''' key goes into Tag, the number into Text and the description into Label56.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then Key = 0
        If Key = 13 Then
            TextBox31.Focus()
        End If
        If Key = 42 Then
            Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox32.Tag = Val(Campo_clave_tablas)
                TextBox32.Text = Campo_numero_tablas
                Label56.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter confirms the entry by jumping to the payment tab's accept button; other characters
    ''' pass through unfiltered.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        If Key = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same Enter behaviour as TextBox31, for the other payment field.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        If Key = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Down walks the ring TextBox23, TextBox24, TxtMoneda30, TxtMoneda29, TxtMoneda28 and back to
    ''' TextBox23, and Up walks it backwards. The five handlers must name each other consistently or
    ''' the ring breaks.
    ''' </summary>
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox24.Focus()
        End If
    End Sub
    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox23.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda30.Focus()
        End If
    End Sub
    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda29.Focus()
        End If
    End Sub
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda28.Focus()
        End If
    End Sub
    Private Sub TxtMoneda28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox23.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Second ring: Down goes TextBox28, TextBox30, TextBox27, TextBox29, TextBox26 and back to
    ''' TextBox28, and Up reverses it.
    ''' </summary>
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox27.Focus()
        End If
    End Sub
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox29.Focus()
        End If
    End Sub
    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox27.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox26.Focus()
        End If
    End Sub
    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox28.Focus()
        End If
    End Sub
    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox26.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox30.Focus()
        End If
    End Sub

    ''' <summary>
    ''' TextBox31 and TextBox32 form a two-field ring, so either arrow simply switches to the other
    ''' field.
    ''' </summary>
    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox31.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox31.Focus()
        End If
    End Sub

    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox32.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox32.Focus()
        End If
    End Sub

    Private Sub cmdAceptaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaCobro.Click
        AgregarFormaCobro()
    End Sub
    Private Sub cmdEliminaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarFormaCobro()
    End Sub

    ''' <summary>
    ''' Hiding the panel discards the half-entered payment, cheque and card data and clears all four
    ''' modificar flags, so the next opening starts as a fresh entry rather than an edit. Showing
    ''' the panel always starts on the first tab.
    ''' </summary>
    Private Sub Panel3_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged
        If Not Panel3.Visible Then
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False

            Exit Sub
        End If
        TabControl1.SelectedIndex = 0
    End Sub




    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. An empty field is treated as 0. A percentage above
    ''' PORCIENTODESCUENTO is refused, reset to 0, and focus stays here. Example: with a limit of
    ''' 10, entering 12.5 gives the warning and a field of 0, while 8 is kept.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        'Solo si los detalles no se han impreso se pueden modificar
        Dim PorcentajeR As Decimal

        If Me.cmdGrabar.Enabled Then


            If TxtMoneda17.Text.Length = 0 Then TxtMoneda17.Text = 0

            PorcentajeR = CDec(TxtMoneda17.Text)


            If PorcentajeR > CDec(PORCIENTODESCUENTO) Then
                ' Rounding writes back into PORCIENTODESCUENTO itself, so a limit of 10.456
                ' becomes 10.46 for this comparison and every later one.
                PORCIENTODESCUENTO = CDec(Math.Round(PORCIENTODESCUENTO, 2))
                Mensajes("UD. necesita autorización para realizar un Descuento mayor a  " & PORCIENTODESCUENTO & " % !!...")
                TxtMoneda17.TextoSQL(0)
                TxtMoneda17.Focus()
            End If

            ' When CALCDESC is 1, totals are recalculated whether or not the value was just reset.
            If CALCDESC = 1 Then MakeTotales()

        End If


    End Sub




    ''' <summary>
    ''' Grid styles are rebuilt on every resize. An exception in any builder skips the builders
    ''' after it and is ignored, and Refresh still runs.
    ''' </summary>
    Private Sub Ventas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()

            MakeStyleTarjetas()
            MakeStyleRangosGenerados()
            MakeStyleRangos()
            MakeStyleDSN()
            MakeStyleSimcard()


        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    Private Sub pbEliminarTarjetas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        EliminarTarjeta()
    End Sub

    ''' <summary>
    ''' Removes the detTarjeta line chosen in the grid. Linea_3 is the 1-based Lin value, so 0 means
    ''' nothing is selected, and row Linea_3 - 1 is the target.
    ''' </summary>
    Private Sub EliminarTarjeta()
        If Me.detTarjeta.Rows.Count = 0 Then
            Me.TextBox5.Focus()
            Exit Sub
        End If
        If Me.Linea_3 = 0 Then Exit Sub

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar el Detalle " & Me.detTarjeta.Rows(Me.Linea_3 - 1).Item("NumTpy") & " "
        frm.ShowDialog()

        ' Declining sets EstadoDetalle3 to 2, so the loaded line stays in edit mode.
        If Not frm.DialogResult = DialogResult.Yes Then
            Me.EstadoDetalle3 = 2
            frm.Dispose()
            Exit Sub
        End If

        Dim i As Integer
        Dim d As New DataSet
        i = Me.Linea_3 - 1
        Me.detTarjeta.Rows(i).Delete()
        Me.EstadoDetalle3 = 0: Me.Linea_3 = 0

        '************* PASO FALSO ***********************
        Dim conv As DataTable = New DataTable
        ' detTpy is copied first because it is emptied below and rebuilt from the copy.
        conv = Me.detTpy.Copy


        ' TextBox5.Tag holds the CodProducto loaded by CargarLineaTarjeta, so every detTpy row of
        ' that product is dropped, not just the deleted range. The filter is built by
        ' concatenation and needs a numeric Tag.
        conv.DefaultView.RowFilter = "CodProducto <> " & TextBox5.Tag & " "
        Dim cantRow As Long = conv.DefaultView.Count


        Me.detTpy.Rows.Clear()

        ' Surviving rows are re-added with Lin renumbered from 1; for example, if old rows 1 and 3
        ' survive, they become 1 and 2.
        For i = 0 To conv.DefaultView.Count - 1
            Dim row As DataRow
            Dim Lin As Integer

            Lin = Me.detTpy.Rows.Count + 1
            row = Me.detTpy.NewRow
            Me.detTpy.Rows.Add(row)
            Me.detTpy.Rows(Lin - 1).Item("Lin") = Lin
            Me.detTpy.Rows(Lin - 1).Item("CodTpy") = conv.DefaultView(i).Item("CodTpy")
            Me.detTpy.Rows(Lin - 1).Item("CodProducto") = conv.DefaultView(i).Item("CodProducto")
            Me.detTpy.Rows(Lin - 1).Item("NumTpy") = conv.DefaultView(i).Item("NumTpy")
            Me.detTpy.Rows(Lin - 1).Item("Cantidad") = conv.DefaultView(i).Item("Cantidad")
        Next
        '***************************************************************

        If Me.detTarjeta.Rows.Count = 0 Then
            Me.dgtarjetas.TableStyles.Clear()
            Me.dgtarjetas.DataSource = Nothing
        Else
            For i = 0 To Me.detTarjeta.Rows.Count - 1
                Me.detTarjeta.Rows(i).Item("Lin") = i + 1
            Next
        End If

        If Me.detTpy.Rows.Count > 0 Then
            Me.dgTpy.DataSource = Me.detTpy
            MakeStyleTpy()
        Else
            Me.dgTpy.DataSource = Nothing
        End If


        MakeStyleTarjetas()

        Me.TextBox5.Text = ""
        Me.TextBox20.Text = ""


        Me.TextBox5.Focus()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to the last-number field. '*' searches TPYSTOCK joined with PRODUCTOS, limited
    ''' to the branch in TextBox35.Tag, ESTADO 0 and the product in TextBox9.Tag. Only the chosen
    ''' number is copied, and a key of "0" leaves the field alone.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        If Key = 13 Then Me.TextBox20.Focus()


        If Key = 42 Then 'tecla *
            Buscar_Tabla("TPYSTOCK T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "T.CODTPY", "T.NUMPTY", "Buscar Tpy", "T.CODSUCURSAL = " & TextBox35.Tag & " AND T.ESTADO = 0 " & _
                        "AND T.CODPRODUCTO = " & TextBox9.Tag & "---", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                Me.TextBox5.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' '*' copies the first number into the last one, giving a one-item range.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        If Key = 13 Then Me.cmdAceptarTarjeta.Focus()

        If Key = 42 Then 'tecla *
            Me.TextBox20.Text = Me.TextBox5.Text
            e.Handled = True
        End If

        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox5 and TextBox20 form a two-field ring for both arrows.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox20.Focus()
            Case Keys.Down
                Me.TextBox20.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Column 0 of the clicked row holds Lin, which becomes Linea_3 before the line is loaded. A
    ''' click outside the rows makes the lookup throw, and the exception is silently ignored,
    ''' leaving the previous selection.
    ''' </summary>
    Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgtarjetas.MouseUp
        Try
            Dim grilla As DataGrid = sender
            Dim hti As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
            Me.Linea_3 = dgtarjetas.Item(hti.Row, 0)
            dgtarjetas.Select(hti.Row)
            CargarLineaTarjeta()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected line into the entry fields. Setting EstadoDetalle3 to 2 turns off the
    ''' overlap check in cmdAceptarTarjeta_Click, so the line can be accepted again over its own
    ''' range.
    ''' </summary>
    Private Sub CargarLineaTarjeta()
        Me.TextBox5.Tag = Me.detTarjeta.Rows(Me.Linea_3 - 1).Item("CodProducto")
        Me.TextBox5.Text = Me.detTarjeta.Rows(Me.Linea_3 - 1).Item("DesdeCodigo")
        Me.TextBox20.Text = Me.detTarjeta.Rows(Me.Linea_3 - 1).Item("HastaCodigo")

        Me.TextBox5.Focus()
        Me.EstadoDetalle3 = 2
    End Sub


    ''' <summary>
    ''' When both fields are empty, the button closes the panel and captures ranges instead of
    ''' adding one. Otherwise the checks run in this order: both numbers present, each at least 11
    ''' characters, equal lengths, last four characters numeric, and the first number not above the
    ''' last.
    ''' </summary>
    Private Sub cmdAceptarTarjeta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarTarjeta.Click
        If CStr(TxtMoneda3.Text) = "" Then TxtMoneda3.Text = 0
        If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
            HabilitarPaneles()
            Panel4.Visible = False
            TextBox9.Focus()

            CapturarRangos()
            Exit Sub
        ElseIf TextBox5.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Primer Número", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        ElseIf TextBox20.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Último Número", WinPopup1)
            TextBox20.Focus()
            Exit Sub
        ElseIf TextBox5.Text.Trim.Length < 11 Then
            Mensaje("El Primer Número debe tener al menos 11 Digitos", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        ElseIf TextBox20.Text.Trim.Length < 11 Then
            Mensaje("El Último Número debe tener al menos 11 Digitos", WinPopup1)
            TextBox20.Focus()
            Exit Sub
        ElseIf Not TextBox5.Text.Trim.Length = TextBox20.Text.Trim.Length Then
            Mensaje("Los Numeros deben tener la misma Longitud", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        Try
            ' Substring from Length - 4 is valid because both lengths were already checked to be
            ' at least 11.
            CuatroPrimero = TextBox5.Text.Trim.Substring(TextBox5.Text.Trim.Length - 4)
            CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' Only the last four characters are tested here; for example, an ending of 12A4 is
        ' refused.
        If Not IsNumeric(CuatroPrimero) Then
            Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        ElseIf Not IsNumeric(CuatroUltimo) Then
            Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", WinPopup1)
            TextBox20.Focus()
            Exit Sub
        ElseIf Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
            Mensaje("El Primer Número debe ser menor al Último Número", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        Else
            '******************************************************************************************

            Dim cantidad As Decimal
            ' The count uses only the last four digits; for example, endings 0012 and 0030 give
            ' 19.
            cantidad = Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim) + 1

            '*****************************************************************************************
            Dim Suma As Decimal = 0
            Dim i As Long

            ' Because the lengths are equal, plain string comparison orders these digit strings as
            ' numbers. A new range is refused if its start or end falls inside an existing range
            ' of the same product, or if it encloses one. For example, existing
            ' 10000000010-10000000020 and new 10000000015-10000000030 overlap at the start. The
            ' check is skipped when EstadoDetalle3 is not 0.
            For i = 0 To detTarjeta.Rows.Count - 1
                If (TextBox5.Text.Trim >= detTarjeta.Rows(i)("DesdeCodigo") And
                    TextBox5.Text.Trim <= detTarjeta.Rows(i)("HastaCodigo") Or
                    TextBox20.Text.Trim >= detTarjeta.Rows(i)("DesdeCodigo") And
                    TextBox20.Text.Trim <= detTarjeta.Rows(i)("HastaCodigo") Or
                    TextBox5.Text.Trim <= detTarjeta.Rows(i)("DesdeCodigo") And
                    TextBox20.Text.Trim >= detTarjeta.Rows(i)("HastaCodigo")) And Me.EstadoDetalle3 = 0 And
                    detTarjeta.Rows(i)("CodProducto") = TextBox9.Tag Then
                    Mensaje("El Rango ingresado no es válido...", WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
            Next
            ' Suma totals the Cantidad already entered for the product in TextBox9.Tag.
            For i = 0 To detTarjeta.Rows.Count - 1
                If detTarjeta.Rows(i)("CodProducto") = TextBox9.Tag Then

                    Suma = Suma + detTarjeta.Rows(i)("Cantidad")
                End If
            Next
            If IsDBNull(Suma) Then Suma = 0

            Dim cantTotal As Decimal = Suma + (Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1)

            ' The new range's size is Val(last) - Val(first) + 1. Example: Suma 5 plus the range
            ' 10000000001-10000000010 (10 items) gives 15, which is refused if CantidadAux is 12,
            ' and the fields are then cleared.
            If Suma + (Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1) > CantidadAux Then
                Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", WinPopup1)

                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
                EstadoDetalle3 = 0
                Exit Sub
            End If


            Dim conv As DataTable
            conv = New DataTable

            If detTarjeta.Rows.Count > 0 Then
                conv = detTarjeta.Copy
            End If
            ' CargarTarjetas returns "0" on success; only then are the cards generated. The entry
            ' fields are cleared when MostrarPaneles returns True.
            If CargarTarjetas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1, TextBox35.Tag) = "0" Then
                If Not GenerarTarjetas() Then
                    MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
                Else

                    If MostrarPaneles Then

                        TextBox5.Text = ""
                        TextBox20.Text = ""

                        TextBox5.Focus()

                    End If

                End If
                Exit Sub
            End If

            ' On failure CargarTarjetas is run a second time, and the message it returns is shown
            ' as the error.
            MsgBox(CargarTarjetas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1, TextBox35.Tag), MsgBoxStyle.Critical, "Tarjetas")
        End If
    End Sub


    ''' <summary>
    ''' Checks the range against the database. It returns "0" when the range holds items, or a
    ''' message text otherwise. If TextBox9.Tag is 0, it returns without a value, which the caller
    ''' does not treat as success.
    ''' </summary>
    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        Dim conv As DataTable
        conv = New DataTable

        'Buscar si el producto tpy tiene seteado los rangos de tpys
        If TextBox9.Tag = 0 Then Exit Function
        ' MakeTableTpy is called when detTpy has no rows, so the grid below has a table to bind.
        If detTpy.Rows.Count > 0 Then
            conv = detTpy.Copy
        Else
            MakeTableTpy()
        End If

        ' dr is a form-level reader. Every path below closes it, including the early Returns
        ' inside the Try block, through Finally.
        dr = sentVentas.CargarTarjetas(codigo, desde.Trim, hasta.Trim, sucursal)

        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If

        Try
            While dr.Read()
                ' contador keeps the CANTIDAD of the last row read, so with several rows only the
                ' final one decides the zero check.
                contador = dr("CANTIDAD")
            End While
            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"

            End If
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Venta de Tpy´s"
        Finally
            dr.Close()
        End Try


        ' The grid is restyled and is bound to detTpy only when detTpy has rows.
        MakeStyleTpy()
        If detTpy.Rows.Count > 0 Then
            Me.dgTpy.DataSource = detTpy
            Dim LineEselecionada As New DataGridCell
            Dim Row As Integer = detTpy.Rows.Count - 1
            LineEselecionada = New DataGridCell(Row, 0)

        End If
        Return "0"

    End Function

    ''' <summary>
    ''' Same flow as CargarTarjetas, but the range is checked through
    ''' sentVentas.CargarTarjetasValidadas. It shares dr and contador with CargarTarjetas, so the
    ''' two must not run at the same time.
    ''' </summary>
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String

        Dim conv As DataTable
        conv = New DataTable

        'Buscar si el producto tpy tiene seteado los rangos de tpys
        If TextBox9.Tag = 0 Then Exit Function
        If detTpy.Rows.Count > 0 Then
            conv = detTpy.Copy
        Else
            MakeTableTpy()
        End If

        dr = sentVentas.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, sucursal)

        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If

        Try
            While dr.Read()
                contador = dr("CANTIDAD")
            End While
            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"

            End If
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Venta de Tpy´s"
        Finally
            dr.Close()
        End Try


        MakeStyleTpy()
        If detTpy.Rows.Count > 0 Then
            Me.dgTpy.DataSource = detTpy
            Dim LineEselecionada As New DataGridCell
            Dim Row As Integer = detTpy.Rows.Count - 1
            LineEselecionada = New DataGridCell(Row, 0)

        End If
        Return "0"

    End Function


End Class
End Namespace
