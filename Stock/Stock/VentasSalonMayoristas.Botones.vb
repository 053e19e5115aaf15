' Code for a sales form that suggests a unit price, shows the customer's credit position and wires
' the toolbar buttons to routines defined elsewhere in the class. It also runs two modal-style
' panels: Panel1 for installments, backed by detCobranza, and Panel4 for budget lines, backed by
' dtPresupuestoVenta. Each panel opens after the other panels are disabled and closes through
' HabilitarPaneles. An empty TextBox1 enables editing in these panels, while a filled one only
' lets the user leave them. Grid clicks turn a row into a line number before calling a loader, and
' '*' in some fields opens a lookup.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds a price in up to seven passes over the product's price rows, each looser than the one
    ''' before, and stops at the first row that matches. The price goes into txtPrecio and the
    ''' matched row's priority into RetornarPrioridad. Passes 1 and 3 copy the price as stored,
    ''' while the other passes scale it by TxtMoneda24 over TxtMoneda1.
    ''' </summary>
    Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long, ByVal TipoCliente As Long) As Decimal

        Dim a As Integer

        ' detPrecio is form-level state, so the rows read here remain available to the rest of the
        ' class after the call.
        detPrecio = sentVentas.ProductoPrecio(CodProducto, EmpCodigo, CodSucursal)

        RetornarPrioridad = 0
        ' With no rows both loops do nothing, so the price stays at 0 and the function returns 0.
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If

        ' J is the pass number. A match sets J to 7 and leaves the inner loop, the outer Next then
        ' raises J to 8, and the loop ends. Pass 7 runs only when passes 1 to 6 found nothing.
        For J As Integer = 1 To 7
            For a = 0 To detPrecio.Rows.Count - 1

                ' Both calls run for the current row's currency before it is compared, so any
                ' per-currency setup they do is in place when the conversion uses TxtMoneda24.
                DecimalPrecio(detPrecio.Rows(a).Item("CODMONEDA"))
                CotizacionMonedaPrecio(detPrecio.Rows(a).Item("CODMONEDA"))
                ' The priority is cleared for each row, so it keeps a value only from the row that
                ' matched, or from the last row in pass 7.
                RetornarPrioridad = 0

                Select Case J

                    ' Pass 1 is the strictest: the customer type, the currency held in
                    ' TextBox6.Tag and the requested priority must all match. The price is taken
                    ' unconverted.
                    Case 1
                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(a).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            J = 7
                            Exit For
                        End If
                    ' Pass 2 drops the currency test and converts the price. For example, a price
                    ' of 10 with TxtMoneda24 = 2 and TxtMoneda1 = 4 gives 10 * 2 / 4 = 5.
                    Case 2
                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            J = 7
                            Exit For
                        End If
                    ' Pass 3 drops the priority test but requires the TextBox6.Tag currency, so
                    ' the price is again taken without conversion.
                    Case 3
                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            J = 7
                            Exit For
                        End If
                    ' Passes 4 and 5 accept rows in the currencies held in TextBox15.Tag and
                    ' TextBox16.Tag, in that order, and convert the price.
                    Case 4
                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            J = 7
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(a).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            J = 7
                            Exit For
                        End If
                    ' Pass 6 needs only the customer type. Any row for that type wins, whatever
                    ' its currency or priority.
                    Case 6
                        If detPrecio.Rows(a).Item("CODTIPOCLIENTE") = TipoCliente Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                            J = 7
                            Exit For
                        End If
                    ' Pass 7 has no condition, so every row overwrites the price and the last row
                    ' wins. When detPrecio has rows, a price is therefore always produced.
                    Case Else
                        txtPrecio.TextoSQL(CDec(detPrecio.Rows(a).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = detPrecio.Rows(a).Item("CODPRIORIDAD")
                End Select
            Next
        Next

        ' The text that TextoSQL formatted is converted back to Decimal for the return value.
        Return txtPrecio.Text

    End Function

    ''' <summary>
    ''' Fills the four credit fields. Customers equal to CLIENTESGENERALES get zeros. Any other
    ''' customer gets the limit, the balance, the invoice total times TxtMoneda1, and the limit
    ''' minus both. For example, a limit of 1000, a balance of 300, a total of 50 and TxtMoneda1 = 2
    ''' give a converted total of 100 and an available credit of 600.
    ''' </summary>
    Private Sub CalcularSaldo()
        If TextBox2.Tag = CLIENTESGENERALES Then
            TxtMoneda36.TextoSQL(0)
            TxtMoneda37.TextoSQL(0)
            TxtMoneda38.TextoSQL(0)
            TxtMoneda39.TextoSQL(0)
        Else
            TxtMoneda36.TextoSQL(LimiteCredito)
            TxtMoneda37.TextoSQL(saldo)
            If IsNumeric(TxtMoneda12.Text) Then
                TxtMoneda38.TextoSQL(CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))
                TxtMoneda39.TextoSQL(LimiteCredito - (saldo + (CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))))
            Else
                TxtMoneda38.TextoSQL(0)
                TxtMoneda39.TextoSQL(LimiteCredito - saldo)
            End If

        End If
    End Sub


    ''' <summary>
    ''' The toolbar handlers that follow only delegate to the matching routine, so any checks belong
    ''' in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Writes the marker "linea" and then moves focus, the same pattern that textfocus2_GotFocus
    ''' below reacts to.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' With TextBox1 filled, the panel just closes. Otherwise, when installments exist, the
    ''' installment total (TxtMoneda14) must equal the invoice total (TxtMoneda12) or the panel
    ''' stays open on the due date. With no installments, RadioButton1 is checked before the panel
    ''' closes.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        If TextBox1.Text <> "" Then
            Panel1.Visible = False
            HabilitarPaneles()
        Else
            If detCobranza.Rows.Count > 0 Then
                If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                    Mensaje("El Total de Cuota debe ser igual al Total de Factura", WinPopup1)
                    TextBox22.Focus()
                    Exit Sub
                End If
            Else
                RadioButton1.Checked = True
            End If
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closing the panel with installments present asks first. Yes clears the due date, payment
    ''' form and installment detail, checks RadioButton1 and sets EstadoDetalle2 to 0. No keeps the
    ''' panel open on the due date.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        If detCobranza.Rows.Count > 0 Then
            Dim op As MsgBoxResult
            op = MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta")
            If op = MsgBoxResult.Yes Then
                TextBox22.Text = ""
                Panel1.Visible = False
                HabilitarPaneles()
                LimpiaFormaPago()
                Limpiardetallepago()
                RadioButton1.Checked = True
                EstadoDetalle2 = 0
            Else
                TextBox22.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
            Panel1.Visible = False
            HabilitarPaneles()
        End If
        TextBox9.Focus()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Works as a two-step relay. After "linea" adds a new installment, the text is switched to
    ''' "agregarcuotas()", so the second If matches in the same call and agregarcuotas runs right
    ''' away. Focus then goes to TxtMoneda16.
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
    ''' Scrolling moves focus out of the grid: to TextBox9 while saving is enabled, and to cmdNuevo
    ''' otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub GroupBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Click

    End Sub


    ''' <summary>
    ''' Opens the budget panel on top of the disabled panels and starts a new budget line.
    ''' </summary>
    Private Sub CargarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        DeshabilitarPaneles()
        Panel4.Visible = True
        AgregarNuevoPresupuesto()

    End Sub

    ''' <summary>
    ''' Closes the budget panel. Focus goes to TextBox9 when TextBox1 is empty and to cmdNuevo
    ''' otherwise.
    ''' </summary>
    Private Sub cmdAceptarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarPresupuesto.Click

        HabilitarPaneles()
        Panel4.Visible = False
        If TextBox1.Text = "" Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub

    Private Sub cmdCancelarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarPresupuesto.Click

        ' Closing with budget lines present asks first. Yes clears them and closes the panel,
        ' while No returns focus to TextBox8.
        If dtPresupuestoVenta.Rows.Count > 0 Then
            Dim op As MsgBoxResult
            op = MsgBox("¿Desea eliminar el detalle de Presupuesto de Venta?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta")
            If op = MsgBoxResult.Yes Then
                LimpiarPresupuestoVenta()
                HabilitarPaneles()
                Panel4.Visible = False
            Else
                TextBox8.Focus()
                Exit Sub
            End If
        Else
            HabilitarPaneles()
            Panel4.Visible = False
        End If
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Budget lines are added or removed only while TextBox1 is empty.
    ''' </summary>
    Private Sub pbActualizarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarPresupuestoVenta.Click

        If TextBox1.Text = "" Then

            AgregarPresupuestoVenta()

        End If

    End Sub

    Private Sub pbEliminarpresupuestoventa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarPresupuestoVenta.Click

        If TextBox1.Text = "" Then

            EliminarPresupuestoVenta()

        End If

    End Sub


    ''' <summary>
    ''' Works only while saving is enabled. Column 0 of the clicked row holds the line number, which
    ''' goes into Linea before CargarLinea loads that line. A click off the rows gives a negative
    ''' row, so the read throws and the empty Catch ignores it. Focus always returns to TextBox9.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If Not Me.cmdGrabar.Enabled Then
            Me.cmdNuevo.Focus()
        Else
            Try

                Dim myGrid As DataGrid = CType(sender, DataGrid)
                Dim http As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
                Me.Linea = CInt(Me.dgDetalle.Item(http.Row, 0))
                dgDetalle.Select(http.Row)
                CargarLinea()

            Catch
            Finally
                TextBox9.Focus()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same row-to-line flow for the installment grid, into Linea_2. Focus is left where it is
    ''' afterwards.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp

        If Not Me.cmdGrabar.Enabled Then
            Me.cmdNuevo.Focus()
        Else
            Try

                Dim myGrid As DataGrid = CType(sender, DataGrid)
                Dim http As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
                Me.Linea_2 = CInt(Me.DgCuotas.Item(http.Row, 0))
                DgCuotas.Select(http.Row)
                CargarLinea2()

            Catch
            Finally
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs even when saving is disabled. Unlike the other grids, a failed hit, such as a click
    ''' outside the rows, is reported in a message box.
    ''' </summary>
    Private Sub dgPresupuestoVenta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgPresupuestoVenta.MouseUp

        Try

            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim http As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Me.Linea_8 = CInt(Me.dgPresupuestoVenta.Item(http.Row, 0))
            dgPresupuestoVenta.Select((http.Row))
            CargarLineaPresupuestoVenta()

        Catch ex As Exception

            MsgBox(ex.Message)

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Each button is a pair of images, and these handlers swap which one is visible when the mouse
    ''' enters or leaves. The clickable handlers are attached to the second image of each pair.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub VolcarEnvase1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VolcarEnvase1.MouseMove
        VolcarEnvase1.Visible = False
        VolcarEnvase2.Visible = True
    End Sub

    Private Sub VolcarEnvase2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.MouseLeave
        VolcarEnvase1.Visible = True
        VolcarEnvase2.Visible = False
    End Sub

    Private Sub BorrarEnvase1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorrarEnvase1.MouseMove
        BorrarEnvase1.Visible = False
        BorrarEnvase2.Visible = True
    End Sub

    Private Sub BorrarEnvase2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.MouseLeave
        BorrarEnvase1.Visible = True
        BorrarEnvase2.Visible = False
    End Sub

    Private Sub PbActualizarPresupuestoVenta1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PbActualizarPresupuestoVenta1.MouseMove
        PbActualizarPresupuestoVenta1.Visible = False
        pbActualizarPresupuestoVenta.Visible = True
    End Sub

    Private Sub PbActualizarPresupuestoVenta_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarPresupuestoVenta.MouseLeave
        PbActualizarPresupuestoVenta1.Visible = True
        pbActualizarPresupuestoVenta.Visible = False
    End Sub

    Private Sub PbEliminarPresupuestoVenta1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PbEliminarPresupuestoVenta1.MouseMove
        PbEliminarPresupuestoVenta1.Visible = False
        pbEliminarPresupuestoVenta.Visible = True
    End Sub

    Private Sub PbEliminarPresupuestoVenta_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarPresupuestoVenta.MouseLeave
        PbEliminarPresupuestoVenta1.Visible = True
        pbEliminarPresupuestoVenta.Visible = False
    End Sub

    ''' <summary>
    ''' Syncs the installment panel with detCobranza. Existing installments set the count, the first
    ''' due date and the totals, and the grid selects the last row. With none, the panel gets
    ''' defaults or is blanked, depending on TextBox1.
    ''' </summary>
    Private Sub MostrarDataGrid()

        Try
            ' Unbinding first makes the grid rebind from scratch, so the rows and table styles
            ' follow detCobranza's current contents.
            Me.DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count > 0 Then
                ' Setting Value raises ValueChanged. That handler can call GeneraCuotas when
                ' TextBox1 is empty and TxtMoneda12 holds text. TextBox22 is filled only after
                ' this line, so that handler checks the date shown before. A value outside the
                ' control's range throws and is reported by the Catch.
                NumericUpDown1.Value = detCobranza.Rows.Count
                TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                MakeTotalesCobranza()
                DgCuotas.DataSource = detCobranza
                ' Rows are numbered from 0, so three installments put the cursor on row 2.
                Dim fColumna As Integer = detCobranza.Rows.Count - 1
                Dim actual As New DataGridCell(fColumna, 0)
                DgCuotas.CurrentCell = actual
            Else
                If TextBox1.Text = "" Then
                    ' With TextBox1 empty, the first due date defaults to the invoice date plus
                    ' frecuencia days: for example, 30 gives a date 30 days after Fecha1. Because
                    ' TextBox22 is filled first, the ValueChanged raised by the next line sees a
                    ' valid date.
                    Me.TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                    Me.NumericUpDown1.Value = cantidadcuotas
                Else
                    Me.NumericUpDown1.Value = 0
                    Me.TextBox22.ResetText()
                End If
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
            ' The panel can be cancelled only while TextBox1 is empty. Otherwise the only way out
            ' is btAceptar.
            If TextBox1.Text = "" Then
                Me.btCancelar.Enabled = True
                TextBox22.Focus()
            Else
                Me.btCancelar.Enabled = False
                Me.btAceptar.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Same binding pattern for the budget grid, with focus going to TextBox8 or to the accept
    ''' button.
    ''' </summary>
    Private Sub MostrarDataGridPresupuesto()

        Me.dgPresupuestoVenta.DataSource = Nothing
        ' The row count is used as a Boolean here, so any nonzero count binds the grid.
        If dtPresupuestoVenta.Rows.Count Then
            Me.dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim fColumna As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim actual As New DataGridCell(fColumna, 0)
            dgPresupuestoVenta.CurrentCell = actual
        Else
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
        End If
        If TextBox1.Text = "" Then
            Me.cmdCancelarPresupuesto.Enabled = True
            TextBox8.Focus()
        Else
            Me.cmdCancelarPresupuesto.Enabled = False
            Me.cmdAceptarPresupuesto.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Regenerates installments when the count changes. This happens only while TextBox1 is empty
    ''' and an invoice total exists, and only when the due date is valid.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If TextBox1.Text <> "" Or TxtMoneda12.Text = "" Then
            Exit Sub
        End If
        If TextBox22.Text = "" Or Not IsDate(TextBox22.Text) Then
            Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        ' A due date earlier than the invoice date is rejected, while the same date is accepted.
        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        GeneraCuotas()
    End Sub

    ''' <summary>
    ''' Filters keys against a whitelist. Enter moves to TextBox3. '*' opens the branch lookup
    ''' unless the field is read-only, and a chosen branch fills the Tag, the text and Label31.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim nascii As Short
        Dim cadenavalida As Object
        nascii = Asc(e.KeyChar)
        cadenavalida = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        ' InStr returns 0 for characters not in the list. They become code 0, and the last line of
        ' this handler swallows them.
        If InStr(cadenavalida, Chr(nascii)) = 0 Then nascii = 0
        If nascii = 13 Then
            TextBox3.Focus()
        End If
        If nascii = 42 And Not TextBox17.ReadOnly Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If nascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox2, and '*' opens the voucher-type lookup, whose result fills the Tag,
    ''' the text and Label20. No whitelist applies here.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim nascii As Short
        nascii = Asc(e.KeyChar)
        If nascii = 13 Then
            TextBox2.Focus()
        End If
        If nascii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If nascii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter moves to TextBox2. '*' shows the date control's own message instead of being typed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim nascii As Short
        nascii = Asc(e.KeyChar)
        If nascii = 13 Then TextBox2.Focus()
        If nascii = 42 Then
            Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If nascii = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
