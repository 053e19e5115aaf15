' Runs the keyboard, mouse and grid handlers for the retail sales form. They move the user through
' the invoice fields, sale lines, containers, budgets and installments, mostly on the Enter key.
' An asterisk typed in a code field opens a lookup through MdBuscador and copies the chosen key,
' number and description back into the field's Tag, Text and a label. An empty TextBox1 is the
' condition used throughout to allow editing and installment generation. The grid handlers copy
' column 0 of the clicked row into Linea, Linea_2 or Linea_8 before calling the matching loader,
' so those loaders read a value set here.
Imports System.Math
Imports JalreNix
Imports Funcion.Funcion
Imports BD.BaseDato
Imports Funcion.Relaciones
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Style 36 is a Yes/No box with a question icon. If the user answers No, focus goes back to
    ''' TextBox8, Panel4 stays visible and the budget lines are kept. Confirming, or having no
    ''' budget lines, re-enables the panels, hides Panel4 and returns focus to the product field.
    ''' </summary>
    Private Sub cmdCancelarPresupuestoVenta_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancelarPresupuesto.Click

        If dtPresupuestoVenta.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar el detalle de Presupuesto de Venta?", 36, "Venta") = MsgBoxResult.Yes Then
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
    ''' Adding and removing budget lines both require TextBox1 to be empty; otherwise the click does
    ''' nothing.
    ''' </summary>
    Private Sub pbActualizarPresupuestoVenta_Click(sender As System.Object, e As System.EventArgs) Handles pbActualizarPresupuestoVenta.Click
        If TextBox1.Text = "" Then AgregarPresupuestoVenta()
    End Sub

    Private Sub pbEliminarpresupuestoventa_Click(sender As System.Object, e As System.EventArgs) Handles pbEliminarPresupuestoVenta.Click
        If TextBox1.Text = "" Then EliminarPresupuestoVenta()

    End Sub

    ''' <summary>
    ''' When cmdGrabar is disabled, no row is loaded and focus goes to cmdNuevo. Otherwise the hit
    ''' test finds the clicked row, and its column 0 is stored in Linea before CargarLinea runs. A
    ''' click that is not on a data row makes the hit test return row -1 and the read fails; the
    ''' empty Catch ignores this, and Finally still puts focus on TextBox9.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then cmdNuevo.Focus() : Exit Sub
        Try
            Dim dg As DataGrid
            Dim hti As DataGrid.HitTestInfo
            dg = sender
            hti = dg.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hti.Row, 0)
            Me.dgDetalle.Select(hti.Row)

            CargarLinea()

        Catch ex As Exception


        Finally
            TextBox9.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the detail grid, but for installments. The clicked row's column 0 goes into
    ''' Linea_2 for CargarLinea2, and failures are ignored with no focus change.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If cmdGrabar.Enabled = False Then cmdNuevo.Focus() : Exit Sub
        Try
            Dim dg As DataGrid
            Dim hti As DataGrid.HitTestInfo
            dg = sender
            hti = dg.HitTest(e.X, e.Y)
            Linea_2 = Me.DgCuotas.Item(hti.Row, 0)
            Me.DgCuotas.Select(hti.Row)

            CargarLinea2()

        Catch ex As Exception


        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other two grids, there is no cmdGrabar check here, and a failed row read is shown
    ''' to the user as the full exception text.
    ''' </summary>
    Private Sub dgPresupuestoVenta_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles dgPresupuestoVenta.MouseUp
        Try
            Dim dg As DataGrid
            Dim hti As DataGrid.HitTestInfo
            dg = sender
            hti = dg.HitTest(e.X, e.Y)
            Linea_8 = Me.dgPresupuestoVenta.Item(hti.Row, 0)
            Me.dgPresupuestoVenta.Select(hti.Row)

            CargarLineaPresupuestoVenta()
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Each pair of controls here works as a hover effect. Moving over the first control hides it
    ''' and shows the second. MouseLeave is handled on the second control, because the first is
    ''' already hidden while the pointer is over it.
    ''' </summary>
    Private Sub Volcar1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles Volcar2.MouseLeave
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = True
    End Sub
    Private Sub Borrar2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles Borrar2.MouseLeave
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = False
    End Sub

    Private Sub VolcarEnvase1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles VolcarEnvase1.MouseMove
        Me.VolcarEnvase1.Visible = False
        Me.VolcarEnvase2.Visible = True
    End Sub
    Private Sub VolcarEnvase2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles VolcarEnvase2.MouseLeave
        Me.VolcarEnvase1.Visible = True
        Me.VolcarEnvase2.Visible = False
    End Sub

    Private Sub BorrarEnvase1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles BorrarEnvase1.MouseMove
        Me.BorrarEnvase1.Visible = False
        Me.BorrarEnvase2.Visible = True
    End Sub
    Private Sub BorrarEnvase2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles BorrarEnvase2.MouseLeave
        Me.BorrarEnvase1.Visible = True
        Me.BorrarEnvase2.Visible = False
    End Sub

    Private Sub PbActualizarPresupuestoVenta1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PbActualizarPresupuestoVenta1.MouseMove
        Me.PbActualizarPresupuestoVenta1.Visible = False
        Me.pbActualizarPresupuestoVenta.Visible = True
    End Sub
    Private Sub PbActualizarPresupuestoVenta_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbActualizarPresupuestoVenta.MouseLeave
        Me.PbActualizarPresupuestoVenta1.Visible = True
        Me.pbActualizarPresupuestoVenta.Visible = False
    End Sub

    Private Sub PbEliminarPresupuestoVenta1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PbEliminarPresupuestoVenta1.MouseMove
        Me.PbEliminarPresupuestoVenta1.Visible = False
        Me.pbEliminarPresupuestoVenta.Visible = True
    End Sub

    Private Sub PbEliminarPresupuestoVenta_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbEliminarPresupuestoVenta.MouseLeave
        Me.PbEliminarPresupuestoVenta1.Visible = True
        Me.pbEliminarPresupuestoVenta.Visible = False
    End Sub

    ''' <summary>
    ''' Rebinds the installment grid from detCobranza. The DataSource is cleared first so the grid
    ''' picks up the current rows. For example, with 3 rows the spinner becomes 3, TextBox22 takes
    ''' the first row's VENCIMIENTO, totals are recomputed and the current cell moves to row 2, the
    ''' last one. Setting NumericUpDown1.Value raises ValueChanged whenever the value differs, so
    ''' that handler's guards decide whether GeneraCuotas runs again.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count > 0 Then
                NumericUpDown1.Value = detCobranza.Rows.Count
                TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                MakeTotalesCobranza()
                DgCuotas.DataSource = detCobranza
                Dim RowSelected = detCobranza.Rows.Count - 1
                Dim cell As New DataGridCell(RowSelected, 0)
                DgCuotas.CurrentCell = cell
            Else
                ' With no installments and TextBox1 empty, the defaults come from cantidadcuotas
                ' and from the invoice date plus frecuencia days. For example, frecuencia 30 puts
                ' the first due date 30 days after the invoice date. When TextBox1 is not empty,
                ' the fields are reset instead.
                If TextBox1.Text = "" Then
                    NumericUpDown1.Value = cantidadcuotas
                    TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                Else
                    NumericUpDown1.Value = 0
                    TextBox22.ResetText()
                End If
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing


            End If
            ' Cancelling is allowed only while TextBox1 is empty. Otherwise the only way out is
            ' btAceptar.
            If TextBox1.Text = "" Then
                btCancelar.Enabled = True
                TextBox22.Focus()
            Else
                btCancelar.Enabled = False
                btAceptar.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same rebind pattern for budget lines. The last row becomes current, and the table styles are
    ''' cleared when there are no rows.
    ''' </summary>
    Private Sub MostrarDataGridPresupuesto()
        dgPresupuestoVenta.DataSource = Nothing
        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim RowSelected = dtPresupuestoVenta.Rows.Count - 1
            Dim cell As New DataGridCell(RowSelected, 0)
            dgPresupuestoVenta.CurrentCell = cell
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
    ''' Regenerates installments when the count changes. This happens only while TextBox1 is empty
    ''' and TxtMoneda12 has a value, and only if the due date parses and is not earlier than the
    ''' invoice date. A due date equal to the invoice date passes, because the test is strictly
    ''' less-than.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        If TextBox1.Text <> "" Or TxtMoneda12.Text = "" Then Exit Sub


        If TextBox22.Text = "" Or IsDate(TextBox22.Text) = False Then
            Principal.Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
            TextBox22.Focus()
            Exit Sub

        End If

        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Principal.Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If

        GeneraCuotas()

    End Sub

    ''' <summary>
    ''' Keys missing from the allowed set get KeyAscii 0 and are swallowed at the end. The allowed
    ''' set is letters, including Spanish accented ones, digits, a few symbols, backspace (8), Enter
    ''' (13), space and asterisk. Enter moves to the voucher type, and an asterisk opens the branch
    ''' lookup unless the field is read-only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strtemp As Object
        strtemp = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(strtemp, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 And TextBox17.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            ' A key of "0" means the lookup returned nothing, so the field and label keep their
            ' previous values.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves on to the client code, and an asterisk opens the voucher-type lookup. This field
    ''' has no character filter, so every other key is typed normally.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The date control has no lookup. An asterisk only shows the control's own message in the
    ''' popup and is not typed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Characters outside Principal.StringCadena are swallowed. Enter moves to the seller field, a
    ''' plus sign (43) opens quick client creation, and an asterisk opens the client lookup, which
    ''' also shows the RUC and cédula columns.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)


        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If

            If KeyAscii = 43 And TextBox2.ReadOnly = False Then
                Dim dato As String
                dato = "Ingrese datos del Nuevo Cliente"
                Principal.Mensaje(dato, WinPopup1)
                ' The dialog receives the branch from TextBox17.Tag and the shared popup. On OK,
                ' the new client's number and name fill the field. On cancel, the field, label and
                ' Tag are cleared.
                Dim ClienteRapido As New ClienteRapido
                ClienteRapido.codSucursal = TextBox17.Tag
                ClienteRapido.win = WinPopup1
                If ClienteRapido.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    TextBox2.Text = ClienteRapido.TextBox1.Text
                    Label19.Text = ClienteRapido.TextBox3.Text & " " & ClienteRapido.TextBox2.Text
                Else
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                End If
                ClienteRapido.Dispose()
                Me.Enabled = True
                TextBox2.Focus()
                ' TextBox2_Validated is called directly so the value just entered is handled
                ' without leaving the field. KeyAscii is then set to 0 so the plus sign itself is
                ' not typed.
                TextBox2_Validated(sender, e)
                KeyAscii = 0
            End If

            If KeyAscii = 42 And TextBox2.ReadOnly = False Then
                MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Val(Campo_clave_tablas)
                    TextBox2.Text = Campo_numero_tablas
                    Label19.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter skips straight to the product code, and an asterisk opens the seller lookup.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An asterisk opens the currency lookup. Only the Tag and number are filled, because no label
    ''' shows the description. Enter moves to the exchange-rate field.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda17.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub


    ''' <summary>
    ''' The product lookup joins the VAT table so that its Precio column shows the highest sale
    ''' price times the VAT coefficient. That value is formatted as a whole number, and "0" is shown
    ''' when the product has no price. The filter keeps only active products, with the company
    ''' comparison passed as text ending at the equals sign.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 And TextBox9.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO), '0')))", "Precio", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas

            End If

            e.Handled = True
        End If
        ' Enter with a product code goes to the quantity. Enter on an empty code ends line entry.
        ' With no sale lines, focus goes to Cancel; otherwise the payment terms are checked.
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                limpiarDetalle()
                If detVentas.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    VerificaContadoCredito()
                End If
            Else
                TxtMoneda33.Focus()
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda33_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter with a quantity above zero adds the line and returns to the product code for the next
    ''' item; otherwise focus goes to TxtMoneda4. The Text is converted to a number for the
    ''' comparison with 0. A plus sign with a positive quantity opens the container entry.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TxtMoneda33.Text > 0 Then agregarDetalle() : TextBox9.Focus() Else TxtMoneda4.Focus()
        End If

        If KeyAscii = 43 And TxtMoneda33.Text > 0 Then
            MostrarEnvase()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' When TxtMoneda4 is read-only, the TxtMoneda5 step is skipped. The line is then ended the
    ''' same way TxtMoneda5 ends it: txtFocus is marked "linea" and receives focus.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            If TxtMoneda4.ReadOnly = True Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' This ends the installment-line entry, marking textfocus2 with "linea" before giving it
    ''' focus, as the sale-line fields do with txtFocus.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            NumericUpDown1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter has no effect here. The handler only swallows keys whose code is 0.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Budget voucher-type field, filtered by StringCadena. Enter on an empty field goes straight
    ''' to accepting the budget; otherwise it moves to the budget number. A lookup that returns 0
    ''' clears both the Tag and the Text.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                If TextBox8.Text = "" Then cmdAceptarPresupuesto.Focus() Else TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox8.Tag = 0
                    TextBox8.Text = ""
                Else
                    TextBox8.Tag = MdBuscador.Campo_clave_tablas
                    TextBox8.Text = MdBuscador.Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Every key is refused until a voucher type is entered in TextBox8, and focus is sent back
    ''' there. Enter adds the budget.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If TextBox8.Text = "" Then
            Principal.Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox8.Focus()
            e.Handled = True
            Exit Sub
        End If
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then

                AgregarPresupuestoVenta()
            End If

            If KeyAscii = 42 Then
                ' The lookup lists only budgets for the current client and voucher type that have
                ' ESTADO 0 and are not yet in VENTASPRESUPUESTO. For example, with TextBox2.Tag 15
                ' and TextBox8.Tag 3, the filter reads "CODCLIENTE = 15 AND ... CODCOMPROBANTE = 3
                ' AND CODEMPRESA = ". An empty Tag becomes 0 through Val.
                MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "CODPRESUPUESTO", "NUMPRESUPUESTO", "Buscar Presupuesto de Venta", "CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODPRESUPUESTO NOT IN (SELECT CODPRESUPUESTO FROM VENTASPRESUPUESTO)  AND ESTADO = 0 AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")

                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox5.Tag = 0
                    TextBox5.Text = ""

                Else
                    TextBox5.Tag = MdBuscador.Campo_clave_tablas
                    TextBox5.Text = MdBuscador.Campo_numero_tablas
                End If

                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Container code field. Enter on an empty code goes to accepting the containers; otherwise it
    ''' moves to the quantity. An asterisk opens the container lookup, and a lookup result of 0
    ''' clears the Tag, the number and the description label.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox19.Text = "" Then
                    cmdAceptarEnvase.Focus()
                Else
                    TxtMoneda28.Focus()
                End If

            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("ENVASE", "DESENVASE", "CODENVASE", "NUMENVASE", "Buscar Envase", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox19.Tag = 0
                    TextBox19.Text = ""
                    Label39.Text = ""
                Else
                    TextBox19.Tag = MdBuscador.Campo_clave_tablas
                    TextBox19.Text = MdBuscador.Campo_numero_tablas
                    Label39.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda28_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda30.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub


    ''' <summary>
    ''' Enter on the last container field adds the container, completing the sequence from TextBox19
    ''' through TxtMoneda28 to TxtMoneda30.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            AgregarEnvase()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The arrow keys give a second way to move: Up goes back to TxtMoneda5, and Down goes on to
    ''' the voucher type, the same field Enter reaches.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox3.Focus()


        End Select

    End Sub

End Class
End Namespace
