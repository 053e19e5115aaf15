' Handles the retail sale form's buttons, grids and key presses, and proposes a unit price for a
' product. SugerirPrecio picks one row from the product's price list by trying looser match rules
' in turn, and converts that price with the amounts in TxtMoneda24 and TxtMoneda1. The installment
' panel (Panel1) and the budget panel (Panel4) are closed through HabilitarPaneles. Their accept
' and cancel handlers either validate or discard detCobranza and dtPresupuestoVenta. Many branches
' test TextBox1: when it holds text, installments and budget lines are only shown, not regenerated
' or edited. cmdGrabar.Enabled decides whether the detail and installment grids respond to clicks.
Imports Stock.JalreNix.MiFacturaAsignacionIMEI
Imports Stock.SentVentas
Imports Stock.sentCompras
Imports Stock.ZalroRex
Imports Stock.sentClientes
Imports Stock.SentFormula
Imports Stock.SentBanco
Imports Stock.SentChoferes
Imports Stock.sentTransferencias
Imports Stock.SentConfiguracionComisionVendedor
Imports Stock.SentPresupuesto

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes up to seven passes over the price rows, each with a looser rule, and stops at the
    ''' first row that matches the current pass. The chosen price goes into txtPrecio and its
    ''' priority into RetornarPrioridad. txtPrecio's text is then returned as the Decimal result.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long, ByVal TipoCliente As Long) As Decimal
        Dim i As Int32

        ' Rows come for this product, company and branch. With no rows the price is 0, the passes
        ' do nothing and RetornarPrioridad stays 0.
        detPrecio = sentVentas.ProductoPrecio(CodProducto, Principal.EmpCodigo, CodSucursal)
        RetornarPrioridad = 0
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If
        ' Cod Prioridad en 1G en 1D en 2G en 2D, en 3G en 3D, en D en ND
        For Contador As Int32 = 1 To 7
            ' Passes 1 and 3 keep the stored price because the row's currency equals TextBox6.Tag.
            ' The other passes multiply it by TxtMoneda24 and divide by TxtMoneda1, so a stored 10
            ' with 5 and 2 in those boxes gives 25.
            For i = 0 To detPrecio.Rows.Count - 1 Step 1
                ' Both run with the current row's currency code before that row is tested, on
                ' every pass.
                DecimalPrecio(detPrecio.Rows(i)!CODMONEDA)
                CotizacionMonedaPrecio(detPrecio.Rows(i)!CODMONEDA)
                ' Reset for each row, so a pass that finds no match ends with 0 and the next pass
                ' starts clean.
                RetornarPrioridad = 0
                Select Case Contador
                    Case 1
                        If detPrecio.Rows(i)!CODTIPOCLIENTE = TipoCliente And detPrecio.Rows(i)!CODMONEDA = TextBox6.Tag And detPrecio.Rows(i)!CODPRIORIDAD = CodPrioridad Then
                            txtPrecio.TextoSQL(detPrecio.Rows(i)!PRECIOVENTA)
                            RetornarPrioridad = detPrecio.Rows(i)!CODPRIORIDAD
                            ' Setting the counter to 7 and leaving the row loop lets the outer
                            ' Next step it to 8, which ends all passes. Passes 2 to 6 leave the
                            ' same way.
                            Contador = 7
                            Exit For
                        End If
                    ' Pass 2 wants the same client type and priority in any currency, so the price
                    ' is converted.
                    Case 2
                        If detPrecio.Rows(i)!CODTIPOCLIENTE = TipoCliente And detPrecio.Rows(i)!CODPRIORIDAD = CodPrioridad Then
                            txtPrecio.TextoSQL((detPrecio.Rows(i)!PRECIOVENTA * TxtMoneda24.Text) / TxtMoneda1.Text)
                            RetornarPrioridad = detPrecio.Rows(i)!CODPRIORIDAD
                            Contador = 7
                            Exit For
                        End If
                    ' Pass 3 drops the priority test but still wants TextBox6.Tag's currency.
                    ' Passes 4 and 5 try the currencies in TextBox15.Tag and TextBox16.Tag, and
                    ' pass 6 accepts any row of this client type.
                    Case 3
                        If detPrecio.Rows(i)!CODTIPOCLIENTE = TipoCliente And detPrecio.Rows(i)!CODMONEDA = TextBox6.Tag Then
                            txtPrecio.TextoSQL(detPrecio.Rows(i)!PRECIOVENTA)
                            RetornarPrioridad = detPrecio.Rows(i)!CODPRIORIDAD
                            Contador = 7
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)!CODTIPOCLIENTE = TipoCliente And detPrecio.Rows(i)!CODMONEDA = TextBox15.Tag Then
                            txtPrecio.TextoSQL((detPrecio.Rows(i)!PRECIOVENTA * TxtMoneda24.Text) / TxtMoneda1.Text)
                            RetornarPrioridad = detPrecio.Rows(i)!CODPRIORIDAD
                            Contador = 7
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(i)!CODTIPOCLIENTE = TipoCliente And detPrecio.Rows(i)!CODMONEDA = TextBox16.Tag Then
                            txtPrecio.TextoSQL((detPrecio.Rows(i)!PRECIOVENTA * TxtMoneda24.Text) / TxtMoneda1.Text)
                            RetornarPrioridad = detPrecio.Rows(i)!CODPRIORIDAD
                            Contador = 7
                            Exit For
                        End If
                    Case 6
                        If detPrecio.Rows(i)!CODTIPOCLIENTE = TipoCliente Then
                            txtPrecio.TextoSQL((detPrecio.Rows(i)!PRECIOVENTA * TxtMoneda24.Text) / TxtMoneda1.Text)
                            RetornarPrioridad = detPrecio.Rows(i)!CODPRIORIDAD
                            Contador = 7
                            Exit For
                        End If
                    ' Pass 7 has no test and no exit: each row overwrites the price in turn, so
                    ' the last row returned wins, together with its priority.
                    Case Else
                        txtPrecio.TextoSQL((detPrecio.Rows(i)!PRECIOVENTA * TxtMoneda24.Text) / TxtMoneda1.Text)
                        RetornarPrioridad = detPrecio.Rows(i)!CODPRIORIDAD
                End Select
            Next
        Next
        ' The text is converted implicitly to the Decimal result.
        Return txtPrecio.Text
    End Function

    ''' <summary>
    ''' Fills the credit boxes. For the generic client all four are 0. Otherwise the limit and
    ''' balance are shown, and TxtMoneda39 is what remains of the limit after the balance and, when
    ''' TxtMoneda12 is numeric, its amount times TxtMoneda1. A limit of 1000, a balance of 300, and
    ''' 100 and 2 in those boxes give 200 in TxtMoneda38 and 500 in TxtMoneda39.
    ''' </summary>
    Private Sub CalcularSaldo()
        'TOTAL SALDO VENCIDO
        If TextBox2.Tag = Principal.CLIENTESGENERALES Then
            TxtMoneda36.TextoSQL(0)
            TxtMoneda37.TextoSQL(0)
            TxtMoneda38.TextoSQL(0)
            TxtMoneda39.TextoSQL(0)
        Else
            'LIMITE DE CREDITO
            TxtMoneda36.TextoSQL(LimiteCredito)
            'SALDO DEL CLIENTE
            TxtMoneda37.TextoSQL(saldo)
            If IsNumeric(TxtMoneda12.Text) = True Then
                'TOTAL SALDO VENCIDO 
                TxtMoneda38.TextoSQL(TxtMoneda12.Text * TxtMoneda1.Text)
                TxtMoneda39.TextoSQL(LimiteCredito - (saldo + (TxtMoneda12.Text * TxtMoneda1.Text)))
            Else
                ' A blank or non-numeric TxtMoneda12 counts as 0, so only the balance is taken
                ' from the limit.
                TxtMoneda38.TextoSQL(0)
                TxtMoneda39.TextoSQL(LimiteCredito - saldo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The toolbar handlers here only forward to the form's routines of the same purpose.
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
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Writes the marker text before focusing the box, the same handshake that
        ' textfocus2_GotFocus reads to decide what to run.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Closes the installment panel. While TextBox1 is empty, generated installments must total the
    ''' invoice (TxtMoneda14 against TxtMoneda12), or the panel stays open on the due date. With no
    ''' installments, RadioButton1 is checked instead.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click

        ' With TextBox1 filled nothing is checked: the panel closes and focus is not moved to
        ' cmdGrabar.
        If TextBox1.Text <> "" Then
            Me.Panel1.Visible = False
            HabilitarPaneles()
            Exit Sub
        End If
        If detCobranza.Rows.Count > 0 Then

            If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                Mensaje("El Total de Cuota debe ser igual al Total de Factura", WinPopup1)
                TextBox22.Focus()
                Exit Sub
            End If

        Else
            RadioButton1.Checked = True
        End If
        Me.Panel1.Visible = False
        HabilitarPaneles()
        Me.cmdGrabar.Focus()


    End Sub
    ''' <summary>
    ''' Discarding installments needs confirmation. Answering No keeps the panel open on the due
    ''' date box and skips the final focus move to TextBox9.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        If detCobranza.Rows.Count > 0 Then
            Dim resp As MsgBoxResult = MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta")
            ' 6 is the Yes value of MsgBoxResult.
            If resp = 6 Then

                ' The due date box, the payment form, the payment detail and EstadoDetalle2 are
                ' all reset, and the choice falls back to RadioButton1.
                TextBox22.Text = ""
                Me.Panel1.Visible = False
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
            Me.Panel1.Visible = False
            HabilitarPaneles()

        End If
        TextBox9.Focus()


    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub


    ''' <summary>
    ''' With "linea" both steps run: the first If rewrites the text, so the second If matches in the
    ''' same call. The text "agregarcuotas()" runs only agregarcuotas, and any other text does
    ''' nothing.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If (textfocus2.Text = "linea") Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If (textfocus2.Text = "agregarcuotas()") Then
            agregarcuotas()
            TxtMoneda16.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Scrolling sends focus away from the grid: to cmdNuevo when no sale is being edited, and to
    ''' TextBox9 otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        Else
            TextBox9.Focus()
        End If

    End Sub

    Private Sub GroupBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Click

    End Sub
    ''' <summary>
    ''' Opens the budget panel with the other panels disabled and starts a new budget line through
    ''' AgregarNuevoPresupuesto. It has no Handles clause, so it runs only if attached with
    ''' AddHandler.
    ''' </summary>
    Private Sub CargarPresupuestoVenta_Click(sender As Object, e As EventArgs)
        DeshabilitarPaneles()
        Panel4.Visible = True
        AgregarNuevoPresupuesto()
    End Sub
    ''' <summary>
    ''' Closes the budget panel without checks. Focus goes to TextBox9 while TextBox1 is empty, and
    ''' to cmdNuevo otherwise.
    ''' </summary>
    Private Sub cmdAceptarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles cmdAceptarPresupuesto.Click
        HabilitarPaneles()
        Panel4.Visible = False

        If TextBox1.Text = "" Then
            Me.TextBox9.Focus()
        Else

            cmdNuevo.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Mirrors btCancelar_Click for budget lines. With lines present the user must confirm
    ''' LimpiarPresupuestoVenta, and No keeps the panel open on TextBox8.
    ''' </summary>
    Private Sub cmdCancelarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles cmdCancelarPresupuesto.Click

        If (dtPresupuestoVenta.Rows.Count > 0) Then
            Dim resp As MsgBoxResult = MsgBox("¿Desea eliminar el detalle de Presupuesto de Venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta")
            If resp = 6 Then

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
        Me.TextBox9.Focus()

    End Sub

    Private Sub pbActualizarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles pbActualizarPresupuestoVenta.Click
        ' Budget lines change only while TextBox1 is empty; the delete button below keeps the same
        ' rule.
        If TextBox1.Text <> "" Then Exit Sub

        AgregarPresupuestoVenta()


    End Sub
    Private Sub pbEliminarpresupuestoventa_Click(sender As Object, e As EventArgs) Handles pbEliminarPresupuestoVenta.Click
        If TextBox1.Text <> "" Then Exit Sub

        EliminarPresupuestoVenta()


    End Sub
    ''' <summary>
    ''' Loads the clicked detail row for editing, with Linea taking the row's first column. An
    ''' exception here, such as from a click that hits no row, is ignored by the empty Catch, and
    ''' Finally still returns focus to TextBox9. The early exit sits outside the Try, so Finally
    ''' does not run when no sale is being edited.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim myDG As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = myDG.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(myHitInfo.Row, 0)
            dgDetalle.Select(myHitInfo.Row)
            CargarLinea()
        Catch
        Finally
            TextBox9.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Works like dgDetalle_MouseUp but for installments: it stores the first column in Linea_2 and
    ''' calls CargarLinea2. Errors are ignored and focus is not moved.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myDG As DataGrid = DirectCast(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = myDG.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(myHitInfo.Row, 0)
            DgCuotas.Select(myHitInfo.Row)
            CargarLinea2()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other grids, this one responds even when no sale is being edited, and any
    ''' exception is shown in a message box.
    ''' </summary>
    Private Sub dgPresupuestoVenta_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgPresupuestoVenta.MouseUp

        Try
            Dim myDG As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = myDG.HitTest(e.X, e.Y)
            Linea_8 = dgPresupuestoVenta.Item(myHitInfo.Row, 0)
            dgPresupuestoVenta.Select(myHitInfo.Row)
            CargarLineaPresupuestoVenta()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Each pair of controls swaps on hover: MouseMove on the first hides it and shows the second,
    ''' and MouseLeave on the second swaps them back. The handlers below repeat this for the other
    ''' pairs.
    ''' </summary>
    Private Sub Volcar1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(sender As Object, e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False

    End Sub
    Private Sub Borrar1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub Borrar2_MouseLeave(sender As Object, e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub VolcarEnvase1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles VolcarEnvase1.MouseMove
        VolcarEnvase1.Visible = False
        VolcarEnvase2.Visible = True
    End Sub

    Private Sub VolcarEnvase2_MouseLeave(sender As Object, e As System.EventArgs) Handles VolcarEnvase2.MouseLeave
        VolcarEnvase1.Visible = True
        VolcarEnvase2.Visible = False
    End Sub

    Private Sub BorrarEnvase1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles BorrarEnvase1.MouseMove
        BorrarEnvase1.Visible = False
        BorrarEnvase2.Visible = True
    End Sub

    Private Sub BorrarEnvase2_MouseLeave(sender As Object, e As System.EventArgs) Handles BorrarEnvase2.MouseLeave
        BorrarEnvase1.Visible = True
        BorrarEnvase2.Visible = False
    End Sub
    Private Sub PbActualizarPresupuestoVenta1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PbActualizarPresupuestoVenta1.MouseMove
        PbActualizarPresupuestoVenta1.Visible = False
        pbActualizarPresupuestoVenta.Visible = True
    End Sub
    Private Sub PbActualizarPresupuestoVenta_MouseLeave(sender As Object, e As System.EventArgs) Handles pbActualizarPresupuestoVenta.MouseLeave
        PbActualizarPresupuestoVenta1.Visible = True
        pbActualizarPresupuestoVenta.Visible = False
    End Sub
    Private Sub PbEliminarPresupuestoVenta1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PbEliminarPresupuestoVenta1.MouseMove
        PbEliminarPresupuestoVenta1.Visible = False
        pbEliminarPresupuestoVenta.Visible = True
    End Sub
    Private Sub PbEliminarPresupuestoVenta_MouseLeave(sender As Object, e As System.EventArgs) Handles pbEliminarPresupuestoVenta.MouseLeave
        PbEliminarPresupuestoVenta1.Visible = True
        pbEliminarPresupuestoVenta.Visible = False
    End Sub
    ''' <summary>
    ''' Shows detCobranza in DgCuotas and sets the installment count and first due date from it.
    ''' With no rows it offers defaults while TextBox1 is empty, or blanks both otherwise.
    ''' </summary>
    Private Sub MostrarDataGrid()
        ' Any exception here is shown and the remaining grid steps are skipped, but the
        ' btCancelar setting and the focus move still run.
        Try
            ' Detached first so that assigning detCobranza again below binds afresh.
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count > 0 Then
                ' Setting Value raises ValueChanged when the value changes, and that handler can
                ' call GeneraCuotas. It reads TextBox22, so the stored date is written first.
                TextBox22.Text = (detCobranza.Rows(0)!VENCIMIENTO)
                NumericUpDown1.Value = detCobranza.Rows.Count
                MakeTotalesCobranza()
                DgCuotas.DataSource = detCobranza
                ' The current cell is put on the last installment row.
                DgCuotas.CurrentCell = New DataGridCell(detCobranza.Rows.Count - 1, 0)

            Else
                If TextBox1.Text = "" Then
                    ' Same order as above: the ValueChanged check sees the new TextBox22 text.
                    ' The default first due date is the invoice date plus frecuencia days.
                    TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                    NumericUpDown1.Value = cantidadcuotas

                Else
                    ' With TextBox1 filled, ValueChanged exits at once, so zero here generates
                    ' nothing.
                    NumericUpDown1.Value = 0
                    TextBox22.ResetText()
                End If
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing

            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            ' The cancel button is enabled only while TextBox1 is empty.
            If TextBox1.Text = "" Then
                btCancelar.Enabled = True
                TextBox22.Focus()
            Else
                btCancelar.Enabled = False
                btAceptar.Focus()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Rebinds dtPresupuestoVenta to its grid the same way. Like MostrarDataGrid, it allows cancel
    ''' only while TextBox1 is empty, focusing the entry box in that case and the accept button
    ''' otherwise.
    ''' </summary>
    Private Sub MostrarDataGridPresupuesto()
        dgPresupuestoVenta.DataSource = Nothing
        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            dgPresupuestoVenta.CurrentCell = New DataGridCell(dtPresupuestoVenta.Rows.Count - 1, 0)

        Else
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
        End If
        If TextBox1.Text = "" Then
            cmdCancelarPresupuesto.Enabled = True
            TextBox8.Focus()

        Else
            cmdCancelarPresupuesto.Enabled = False
            cmdAceptarPresupuesto.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Regenerates the schedule through GeneraCuotas each time the count changes, but only while
    ''' TextBox1 is empty and TxtMoneda12 has text. The due date must parse and may not be earlier
    ''' than the invoice date, so a due date equal to the invoice date passes.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        If TextBox1.Text <> "" Or TxtMoneda12.Text = "" Then Exit Sub

        ' IsDate is checked before the CDate in the ElseIf, so a bad date never reaches the
        ' conversion.
        If TextBox22.Text = "" Or Not IsDate(TextBox22.Text) Then
            Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
            TextBox22.Focus()

        ElseIf CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()
        Else
            GeneraCuotas()
        End If
    End Sub
    ''' <summary>
    ''' Only letters, digits, the listed symbols, backspace, Enter, space and the asterisk get
    ''' through. Any other key is turned into 0 and swallowed at the end.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Letra As Short = Asc(e.KeyChar)
        Dim strcad As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(strcad, Chr(Letra)) = 0 Then Letra = 0
        ' Enter moves on to TextBox3 and is not swallowed.
        If Letra = 13 Then
            TextBox3.Focus()
        End If
        ' The asterisk opens the branch lookup unless the box is read-only, and is then swallowed
        ' instead of typed. A returned key of "0" leaves the fields as they were.
        If Letra = 42 And TextBox17.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = "0" Then

                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If Letra = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' There is no character filter here: letra is 0 only for a NUL character, so other keys are
    ''' typed normally. Enter moves to TextBox2 and the asterisk opens the voucher type lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim letra As Short = Asc(e.KeyChar) ' Leemos la letra ingresada 
        If letra = 13 Then
            TextBox2.Focus()
        End If
        If letra = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True

        End If
        If letra = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Enter jumps to TextBox2. The asterisk shows the date control's own Mensaje text in the popup
    ''' instead of being typed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim letra As Short = Asc(e.KeyChar) ' Leemos la letra ingresada

        If letra = 13 Then
            TextBox2.Focus()
        End If


        If letra = 42 Then
            Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If letra = 0 Then
            e.Handled = True
        End If

    End Sub

End Class


End Namespace
