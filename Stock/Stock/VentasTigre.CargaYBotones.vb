' Loads a sale's detail lines into the dgDetalle grid, deletes lines from it, and wires the
' toolbar buttons, hover icons and keyboard navigation of the header and detail entry boxes.
' CargarDetalle reads each stored detail row into the detail entry controls, then MakeDataSet adds
' it to the detVentas table held in the shared myDataSet. The delete routines work on that same
' table through the 1-based Linea field and then recompute totals. Some handlers do not act
' themselves: they write a command word into txtFocus and focus it. Option Compare Text makes
' plain string comparisons in this file ignore case.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Windows.Forms

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the detail grid from the database for the sale number in TextBox1. Each reader row
    ''' is run through the same entry controls a user would fill, and each control's value is
    ''' appended as a table row.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        ' A new DataSet replaces the earlier one, so rows from a previously shown sale do not
        ' carry over.
        myDataSet = New DataSet()
        ' Val turns non-numeric text in TextBox1 into 0 instead of throwing.
        dr = sentVentas.drDetalle(Val(TextBox1.Text))

        ' Called once, before the loop, so every MakeDataSet call inside the loop adds to the same
        ' table.
        MakeTable()
        Try

            Do While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")

                ' Quantity and price are formatted by the currency boxes and then read back with
                ' CDec, so the product uses the values as displayed.
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                Dim TotalCantidad As Decimal = CDec(TxtMoneda3.Text)

                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                Dim INETO As Decimal = CDec(TxtMoneda4.Text)

                ' The line amount goes to exactly one of the two amount boxes, depending on
                ' whether the product has IVA. Example: quantity 3, price 10, iva 10 puts 30 in
                ' TxtMoneda6 and 0 in TxtMoneda5; with iva 0 the 30 goes to TxtMoneda5 instead.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(CDec(INETO * TotalCantidad))
                Else
                    TxtMoneda5.TextoSQL(CDec(INETO * TotalCantidad))
                    TxtMoneda6.Text = 0
                End If


                TextBox10.Tag = dr("codmoneda")

                '  costo ingresado
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                TxtMoneda21.TextoSQL(dr("DESC"))


                ' Reformats the box's own current text; nothing from the reader row goes into
                ' TxtMoneda23.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))


                TxtMoneda30.TextoSQL(dr("costopromedio"))


                ' Both run only after every field of the row has been set, and before MakeDataSet
                ' copies the controls into the table.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                MakeDataSet()
                ' Clearing after each append leaves the next row to start from empty controls.
                limpiarDetalle()
            Loop
        Finally
            ' In Finally, so the reader is closed and the grid refreshed even when a field
            ' conversion in the loop throws.
            dr.Close()

            MakeDataStyleConColor()
            Try
                ' With rows present, the grid is bound and its current cell moved to the last row.
                ' For example, 4 rows select row index 3. With no rows, styles and binding are
                ' removed so no stale lines stay visible.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim i = detVentas.Rows.Count - 1
                    Dim x As DataGridCell
                    x = New DataGridCell(i, 0)
                    dgDetalle.CurrentCell = x
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try


        End Try



    End Sub



    Private Sub cmdNuevo_Click(sender As System.Object, e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>
    ''' Voiding needs a second login through AccesoAutorizado. UsuarioVenta is reset first so a
    ''' refused attempt does not keep an earlier user.
    ''' </summary>
    Private Sub cmdAnular_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnular.Click
        UsuarioVenta = 0

        Using f As New AccesoAutorizado()
        f.ShowDialog()
        ' The dialog reports success through its Tag, and the chosen user code through the Tag of
        ' its TextBox1.
        If f.Tag = True Then
            ModuloCodigo = "Ventas"
            ' A result of 0 from the permission check for the "Ventas" module refuses the action.
            ' Exit Sub still disposes the dialog because it leaves the Using block.
            If sentFuncion.Entrar_OpciondeMenu(f.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If
            ' Set before Anular runs, so the void is made under the authorized user.
            UsuarioVenta = f.TextBox1.Tag
            Anular()
        Else
            MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        End If
        End Using

    End Sub
    Private Sub cmdGrabar_Click(sender As System.Object, e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()

    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Does not add the line itself. It leaves the command word "linea" in txtFocus and moves focus
    ''' there. Enter in TxtMoneda4 and TxtMoneda6 uses the same path.
    ''' </summary>
    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"

        txtFocus.Focus()

    End Sub

    Private Sub Zoom2_Click(sender As Object, e As EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Deletes the grid line numbered by Linea after the user confirms. Linea is 1-based, and 0
    ''' means no line is selected, in which case only the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea <> 0 Then

            Dim f As New frmMensaje
            f.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            f.ShowDialog()
            If f.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim linea2 As Integer
                Dim myDataSet As New DataSet()

                ' Turns the 1-based line number into a row index, for example Linea 3 gives row 2.
                ' Linea goes back to 0 so no line stays selected after the delete.
                linea2 = Linea - 1
                Linea = 0


                Try
                    detVentas.Rows(linea2).Delete()

                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For linea2 = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(linea2).Item("Lin") = linea2 + 1
                Next

                EstadoDetalle = Estados.Default

                ' Totals are recomputed only after the row is gone and renumbered.
                MakeTotales()

                ' Once no lines remain, the header groups and the client box are unlocked again.
                ' The header can therefore be changed only while the detail is empty.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True

                    TextBox2.ReadOnly = False

                End If

            Else

                ' On a refusal the grid selection is dropped and focus returns to the barcode box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex())
                TextBox9.Focus()

            End If
            limpiarDetalle()

            f.Dispose()
            f = Nothing

        End If

        ' Same grid refresh as at the end of CargarDetalle. It runs whether or not anything was
        ' deleted.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")

            Dim i = detVentas.Rows.Count - 1
            Dim x As DataGridCell
            x = New DataGridCell(i, 0)
            dgDetalle.CurrentCell = x
        Else

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Deletes without asking and ignores which line was selected. When Linea is nonzero it is
    ''' replaced by the row count, so the last row is always removed; with 5 rows that is index 4.
    ''' </summary>
    Private Sub EliminarDetalle2()

        If Linea <> 0 Then



            Linea = detVentas.Rows.Count


            Dim linea2 As Integer
            Dim myDataSet As New DataSet()

            linea2 = Linea - 1
            Linea = 0


            Try
                detVentas.Rows(linea2).Delete()

            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try

            For linea2 = 0 To detVentas.Rows.Count - 1
                detVentas.Rows(linea2).Item("Lin") = linea2 + 1
            Next

            EstadoDetalle = Estados.Default

            MakeTotales()

            If detVentas.Rows.Count = 0 Then
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True

                TextBox2.ReadOnly = False

            End If



            limpiarDetalle()

        End If

        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")

            Dim i = detVentas.Rows.Count - 1
            Dim x As DataGridCell
            x = New DataGridCell(i, 0)
            dgDetalle.CurrentCell = x
        Else

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each icon is a pair of controls: pointing at the "1" control swaps in the "2" control, and
    ''' leaving the "2" control swaps back. Clicks are therefore handled on the "2" controls, which
    ''' are the ones under the pointer.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(sender As Object, e As MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(sender As Object, e As EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(sender As Object, e As MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(sender As Object, e As EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Every detail entry box calls MoverLinea with itself, passing True when focus arrives and
    ''' False when it leaves.
    ''' </summary>
    Private Sub TextBox9_GotFocus(sender As Object, e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(sender As Object, e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(sender As Object, e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(sender As Object, e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(sender As Object, e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(sender As Object, e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub TextBox9_LostFocus(sender As Object, e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(sender As Object, e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Asks for a new detail line through txtFocus by leaving this command text there, the same way
    ''' Volcar2 does with "linea".
    ''' </summary>
    Private Sub Nuevo2_Click(sender As Object, e As EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub


    ''' <summary>
    ''' Characters not found in StringCadena get intkey 0 and are swallowed at the end. Enter jumps
    ''' to TextBox26, '*' opens the client search and '+' looks up the typed client number.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intkey), CompareMethod.Text) = 0 Then
            intkey = 0
        Else
            If intkey = 13 Then
                TextBox26.Focus()
            End If

            ''''buscador
            If intkey = 42 Then
                If Not TextBox2.ReadOnly Then
                    ' The search runs only while the client box is editable. The '*' is always
                    ' swallowed, even when the box is read-only.
                    Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cedula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "", "", "")
                    ' A key of "0" means no client was picked, so the client fields are cleared
                    ' rather than left with the old client.
                    If Campo_clave_tablas = "0" Then
                        TextBox2.Tag = 0
                        TextBox2.Text = ""
                        Label19.Text = ""
                    Else
                        TextBox2.Tag = Campo_clave_tablas
                        TextBox2.Text = Campo_numero_tablas
                        Label19.Text = Campo_descripcion_tablas
                    End If
                End If
                e.Handled = True
            End If
        End If

        ' '+' validates the typed client number against CLIENTES for this company. A nonzero code
        ' loads the client and swallows the '+'. If the number is not found, the '+' is typed into
        ' the box.
        If intkey = 43 Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
            If TextBox2.Tag <> 0 Then
                CargarCliente(1)
                intkey = 0
            End If
        End If
        If intkey = 0 Then e.Handled = True

    End Sub


    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        If intkey = 13 Then TextBox4.Focus()
        If intkey = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike the client search, a cancelled search (key 0) leaves the current voucher type
            ' untouched. The '*' is swallowed either way.
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            intkey = 0
        End If

        If intkey = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        ' The slash goes into TextBox5, not into this box, and only while TextBox5 is the focused
        ' control.
        If intkey <> 8 And TextBox5.Focused And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If

        If intkey = 13 Then TextBox5.Focus()


        If intkey = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        ' The slash is appended before the typed digit is inserted. Typing 1, 2, 0, 5, 2 gives
        ' "12/0", then "12/05", then "12/05/2".
        If intkey >= 48 And intkey <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        If intkey = 13 Then TextBox2.Focus()
        If intkey = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        If intkey = 13 Then TxtMoneda2.Focus()
        If intkey = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        If intkey = 13 Then TextBox2.Focus()
        If intkey = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' '*' opens the product search only while cmdGrabar is enabled. The '*' itself never reaches
    ''' the box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim intkey As Short
        intkey = Asc(e.KeyChar)


        If intkey = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True
        End If

        ' Enter on an empty barcode keeps focus here, so the quantity can be reached only after a
        ' code is entered.
        If intkey = 13 Then
            If TextBox9.Text = "" Then
                TextBox9.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If intkey = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' The Up/Down arrows walk the detail boxes in order TextBox30, TextBox9, TxtMoneda3,
    ''' TxtMoneda4, TxtMoneda5, TxtMoneda6. Down from TxtMoneda6 wraps back to TextBox9.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub
    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        If intkey = 13 Then TxtMoneda3.Focus()
        If intkey = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        If intkey = 13 Then
            TxtMoneda4.Focus()
        End If
        If intkey = 0 Then e.Handled = True

    End Sub
    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select

    End Sub
    Private Sub txtmoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        ' Enter on the price ends the line through txtFocus, skipping the two amount boxes.
        ' TxtMoneda6 ends a line the same way.
        If intkey = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If intkey = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress

        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        If intkey = 13 Then
            TxtMoneda6.Focus()
        End If
        If intkey = 0 Then e.Handled = True

    End Sub
    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress

        Dim intkey As Short
        intkey = Asc(e.KeyChar)
        If intkey = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If intkey = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

End Class
End Namespace
