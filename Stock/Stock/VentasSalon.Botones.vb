' Handles the button, grid, keyboard and hover events of the sales form, and most handlers pass
' the work to routines elsewhere in the class such as Nuevo, Grabar, GeneraCuotas or CargarLinea.
' Keyboard handlers chain focus on Enter (code 13) through the header, product line and
' installment fields. On '*' (code 42) they open a lookup search that stores the found key in the
' field's Tag, the number in its Text and the description in a label. Some paths act through
' hidden focus boxes: they write the marker "linea" into txtFocus or textfocus2 and focus it, and
' that box's GotFocus code does the adding. The installment panel (Panel1) and the budget panel
' (Panel4) are opened with the other panels disabled and closed with HabilitarPaneles. An empty
' TextBox1 is the condition that allows cancelling installments and budgets, adding or removing
' budget lines, and regenerating installments.
Imports System.Data.SqlClient
Imports JalreNix.Mensajeria

Imports Funcion.Fn
Imports Funcion.Padre
Imports Funcion.LetraFactura

Imports vbWindowsUI.Botones
Imports vbWindowsUI.ControlWindows
Imports vbWindowsUI.DatosBasicos
Imports vbWindowsUI.HelperFocus


Namespace Stock
Partial Public Class VentasSalon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the four credit boxes: limit (TxtMoneda26), current balance (TxtMoneda28), this sale's
    ''' amount (TxtMoneda29) and remaining credit (TxtMoneda30). When TextBox2.Tag holds the
    ''' general-clients key, all four are zeroed. Otherwise the sale amount is TxtMoneda12 times
    ''' TxtMoneda1. For example, LimiteCredito 1000, saldo 300, TxtMoneda12 50 and TxtMoneda1 2 give
    ''' 100 and then 1000 - (300 + 100) = 600.
    ''' </summary>
    Private Sub CalcularSaldo()
        '24/05/2013
        '*************** Verificamos si es igual al valor de los clientes generales
        If TextBox2.Tag = CLIENTESGENERALES Then   'Aplicamos los clientes generales
            TxtMoneda26.TextoSQL(0)
            TxtMoneda28.TextoSQL(0)
            TxtMoneda29.TextoSQL(0)
            TxtMoneda30.TextoSQL(0)
        Else    'Cliente Normal
            TxtMoneda26.TextoSQL(LimiteCredito)
            TxtMoneda28.TextoSQL(saldo)
            ' Only TxtMoneda12 is tested here; when it is not numeric the sale counts as 0 and the
            ' remaining credit is just LimiteCredito minus saldo.
            If IsNumeric(TxtMoneda12.Text) Then
                TxtMoneda29.TextoSQL(CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))
                TxtMoneda30.TextoSQL(LimiteCredito - (saldo + CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text)))
            Else
                TxtMoneda29.TextoSQL(0)
                TxtMoneda30.TextoSQL(LimiteCredito - saldo)
            End If
        End If
    End Sub

#Region " BOTONES "

    ''' <summary>
    ''' The toolbar handlers below hold no logic of their own; each one forwards to the form routine
    ''' of the same purpose.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As System.Object, e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(sender As System.Object, e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(sender As System.Object, e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As System.Object, e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As System.Object, e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As System.Object, e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Does the same as pressing Enter on TxtMoneda5: it writes the "linea" marker into txtFocus
    ''' and moves focus to it, so the line is added by whatever runs when txtFocus gains focus, not
    ''' here.
    ''' </summary>
    Private Sub Volcar2_Click(sender As System.Object, e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(sender As System.Object, e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Closes the installment panel. When TextBox1 is empty and installments exist, their total in
    ''' TxtMoneda14 must equal the invoice total in TxtMoneda12. For example, 300 against 350 keeps
    ''' the panel open and returns to the due date box. With no installments RadioButton1 is checked
    ''' before closing. When TextBox1 has text the panel closes without any check.
    ''' </summary>
    Private Sub btAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btAceptar.Click
        If TextBox1.Text = "" Then
            If detCobranza.Rows.Count > 0 Then
                If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                    Principal.Mensaje("El Total de Cuota debe ser igual al Total de Factura", WinPopup1)
                    TextBox22.Focus()
                    Exit Sub
                End If
            Else
                RadioButton1.Checked = True
            End If
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        Else
            Panel1.Visible = False
            HabilitarPaneles()
        End If
    End Sub

    ''' <summary>
    ''' With installments present the user must confirm. Yes clears the due date, the payment fields
    ''' and the installment detail, resets EstadoDetalle2 to 0 and checks RadioButton1. No returns
    ''' to the due date and leaves the panel open. Without installments the panel just closes. Both
    ''' closing paths end on the product code box.
    ''' </summary>
    Private Sub btCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btCancelar.Click
        If detCobranza.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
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


#End Region

    Private Sub cmdBuscar_Click(sender As System.Object, e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' A two-step marker read from textfocus2.Text. "linea" runs agregarNuevaCuota and then
    ''' switches the marker to "agregarcuotas()". The second If runs after the first has changed the
    ''' text, so one "linea" focus runs both routines in a single call and ends on TxtMoneda16. The
    ''' marker stays "agregarcuotas()" afterwards, so a later focus runs only agregarcuotas.
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As System.EventArgs) Handles textfocus2.GotFocus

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
    ''' Scrolling moves focus off the grid: to the product code box while saving is enabled,
    ''' otherwise to the Nuevo button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As System.EventArgs) Handles dgDetalle.Scroll
        '17/02/2016
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
        '17/02/2016
    End Sub

    Private Sub GroupBox4_Click(sender As System.Object, e As System.EventArgs) Handles GroupBox4.Click

    End Sub

    ''' <summary>
    ''' Disables the other panels before showing Panel4, the same pairing that the budget accept and
    ''' cancel handlers undo with HabilitarPaneles.
    ''' </summary>
    Private Sub CargarPresupuestoVenta_Click(sender As System.Object, e As System.EventArgs)
        DeshabilitarPaneles()
        Panel4.Visible = True
        AgregarNuevoPresupuesto()

    End Sub

#Region " Cargar Detalle de Presupuesto Venta "

    ''' <summary>
    ''' Re-enables the form and hides the budget panel. Focus goes to the product code when TextBox1
    ''' is empty and to Nuevo otherwise.
    ''' </summary>
    Private Sub cmdAceptarPresupuestoVenta_Click(sender As System.Object, e As System.EventArgs) Handles cmdAceptarPresupuesto.Click
        HabilitarPaneles()
        Panel4.Visible = False
        If TextBox1.Text = "" Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same confirm pattern as the installment cancel. With budget lines present, Yes
    ''' clears them through LimpiarPresupuestoVenta and closes the panel, while No returns to
    ''' TextBox8 and keeps the panel open. With no lines the panel closes directly.
    ''' </summary>
    Private Sub cmdCancelarPresupuestoVenta_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancelarPresupuesto.Click
        If dtPresupuestoVenta.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar el detalle de Presupuesto de Venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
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
    ''' Budget lines can be added here, and removed in the next handler, only while TextBox1 is
    ''' empty; otherwise the click does nothing.
    ''' </summary>
    Private Sub pbActualizarPresupuestoVenta_Click(sender As System.Object, e As System.EventArgs) Handles pbActualizarPresupuestoVenta.Click
        If TextBox1.Text = "" Then
            AgregarPresupuestoVenta()
        End If
    End Sub

    Private Sub pbEliminarpresupuestoventa_Click(sender As System.Object, e As System.EventArgs) Handles pbEliminarPresupuestoVenta.Click
        If TextBox1.Text = "" Then
            EliminarPresupuestoVenta()
        End If
    End Sub

    ''' <summary>
    ''' While saving is disabled, a click only sends focus to Nuevo. Otherwise the hit test finds
    ''' the clicked row, that row is selected and CargarLinea loads it. A click outside the rows
    ''' gives HitTest row -1, so reading Item throws. The empty Catch drops that error and Finally
    ''' still returns focus to the product code box.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else
            Try
                Dim dg As DataGrid
                Dim ht As DataGrid.HitTestInfo
                dg = sender
                ht = CType(dg.HitTest(e.X, e.Y), DataGrid.HitTestInfo)
                ' Linea takes the first-column value of the clicked row; for example, a click on
                ' row 2 reads Item(2, 0).
                Linea = dgDetalle.Item(ht.Row, 0)
                dgDetalle.Select(ht.Row)
                CargarLinea()
            Catch
            Finally
                TextBox9.Focus()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Picks the row the same way as the detail grid, but into Linea_2 and CargarLinea2. Focus is
    ''' not moved afterwards, and any error, such as a click off the rows, is dropped.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else
            Try
                Dim dg As DataGrid
                Dim ht As DataGrid.HitTestInfo
                dg = sender
                ht = CType(dg.HitTest(e.X, e.Y), DataGrid.HitTestInfo)
                Linea_2 = DgCuotas.Item(ht.Row, 0)
                DgCuotas.Select(ht.Row)
                CargarLinea2()
            Catch
            Finally
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other two grids, this one is not gated by cmdGrabar, and it shows any error,
    ''' including a click outside the rows, in a message box.
    ''' </summary>
    Private Sub dgPresupuestoVenta_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgPresupuestoVenta.MouseUp
        Try
            Dim dg As DataGrid
            Dim ht As DataGrid.HitTestInfo
            dg = sender
            ht = CType(dg.HitTest(e.X, e.Y), DataGrid.HitTestInfo)
            Linea_8 = dgPresupuestoVenta.Item(ht.Row, 0)
            dgPresupuestoVenta.Select(ht.Row)
            CargarLineaPresupuestoVenta()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

#End Region

#Region " Iconos Transparentes "

    ''' <summary>
    ''' Each icon is a pair of controls. Moving over the first control hides it and shows its twin,
    ''' and leaving the twin swaps them back. Clicks are handled only on the twin of each pair
    ''' (Volcar2, Borrar2, pbActualizarPresupuestoVenta, pbEliminarPresupuestoVenta).
    ''' </summary>
    Private Sub Volcar1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub


    Private Sub PbActualizarPresupuestoVenta1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PbActualizarPresupuestoVenta1.MouseMove
        PbActualizarPresupuestoVenta1.Visible = False
        pbActualizarPresupuestoVenta.Visible = True
    End Sub

    Private Sub PbActualizarPresupuestoVenta_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbActualizarPresupuestoVenta.MouseLeave
        PbActualizarPresupuestoVenta1.Visible = True
        pbActualizarPresupuestoVenta.Visible = False
    End Sub

    Private Sub PbEliminarPresupuestoVenta1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PbEliminarPresupuestoVenta1.MouseMove
        PbEliminarPresupuestoVenta1.Visible = False
        pbEliminarPresupuestoVenta.Visible = True

    End Sub

    Private Sub PbEliminarPresupuestoVenta_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbEliminarPresupuestoVenta.MouseLeave
        PbEliminarPresupuestoVenta1.Visible = True
        pbEliminarPresupuestoVenta.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' Rebinds the installment grid to detCobranza after first clearing its DataSource. With rows,
    ''' the spinner shows the row count, the due date box shows the first row's VENCIMIENTO, the
    ''' totals are recomputed and the current cell moves to the last row (3 rows put it on row 2).
    ''' Any exception is shown in a message box.
    ''' </summary>
    Private Sub MostrarDataGrid()

        'Funcion para mostrar el datagrid 
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count > 0 Then
                ' Setting NumericUpDown1.Value raises its ValueChanged event when the value
                ' differs. Through NumericUpDown1_ValueChanged, that can call GeneraCuotas if
                ' TextBox1 is empty and TxtMoneda12 has text.
                NumericUpDown1.Value = detCobranza.Rows.Count
                TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                MakeTotalesCobranza()
                DgCuotas.DataSource = detCobranza
                Dim Rows As Integer = detCobranza.Rows.Count - 1
                Dim cell As New DataGridCell(Rows, 0)
                DgCuotas.CurrentCell = cell
            Else
                ' With no installments and TextBox1 empty, defaults are proposed: cantidadcuotas
                ' installments and a due date frecuencia days after the invoice date. For example,
                ' an invoice on the 1st with frecuencia 30 proposes the 31st. Otherwise the count
                ' is 0 and the date is cleared.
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
            ' Cancel is available only while TextBox1 is empty; otherwise focus goes straight to
            ' accept.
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
    ''' Uses the same rebind pattern for dtPresupuestoVenta, without totals. The current cell goes
    ''' to the last row, and cancel is enabled only while TextBox1 is empty.
    ''' </summary>
    Private Sub MostrarDataGridPresupuesto()
        'Funcion para mostrar el datagrid 
        dgPresupuestoVenta.DataSource = Nothing
        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim Rows As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim cell As New DataGridCell(Rows, 0)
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
    ''' Regenerates installments when the count changes, but only while TextBox1 is empty and
    ''' TxtMoneda12 has text. The due date must parse as a date and must not be before the invoice
    ''' date in Fecha1; an equal date passes. Because MostrarDataGrid also sets this value, its
    ''' assignments can reach GeneraCuotas too.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        If TextBox1.Text <> "" Or TxtMoneda12.Text = "" Then
            Exit Sub
        End If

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

#Region "TextBox CODIGO SUCURSAL"

    ''' <summary>
    ''' Keeps only keys from a fixed list: letters including accented vowels and Ñ, digits, a few
    ''' symbols, backspace, Enter, space and '*'. Any other key becomes 0 and is swallowed at the
    ''' end. Enter moves to the voucher type box. '*' opens the branch search when the box is
    ''' editable. The result is kept only when the returned key is not "0", and it fills Tag, Text
    ''' and Label31.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Tecla_Valida As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " " + "*"
        If InStr(Tecla_Valida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 And Not TextBox17.ReadOnly Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", Nothing, "100")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox17.Text = MdBuscador.Campo_numero_tablas
                Label31.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region "TextBox CODIGO COMPROBANTE"

    ''' <summary>
    ''' No key list here, so only '*' and Enter have an effect; Enter moves to the client box. The
    ''' search result fills Tag, Text and Label20, and the returned key is compared with the number
    ''' 0.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", Nothing, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "TextBox FECHA "

    ''' <summary>
    ''' On this date field, '*' shows the control's own Mensaje text in the popup instead of opening
    ''' a search. Enter moves to the client box.
    ''' </summary>
    Private Sub Fecha1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "TextBox CODIGO CLIENTE"

    ''' <summary>
    ''' Keys not found in Principal.StringCadena become 0 and are swallowed. Enter moves to the
    ''' product code box. '*' opens a client search whose result fills Tag, Text and Label19.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If

            ' '+' on an editable box opens ClienteRapido with the current branch key. On OK the
            ' dialog's number and names fill the box and Label19; on any other result the client
            ' is cleared and Tag is set to 0. In both cases the dialog is disposed, the form is
            ' re-enabled and TextBox2_Validated is called directly. KeyAscii is then set to 0 so
            ' the '+' itself is swallowed.
            If KeyAscii = 43 And TextBox2.ReadOnly = False Then
                Principal.Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
                Dim CR As New ClienteRapido
                CR.codSucursal = TextBox17.Tag
                CR.win = WinPopup1
                If CR.ShowDialog = Windows.Forms.DialogResult.OK Then
                    TextBox2.Text = CR.TextBox1.Text
                    Label19.Text = CR.TextBox3.Text & " " & CR.TextBox2.Text
                Else
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                End If
                CR.Dispose()
                Me.Enabled = True
                TextBox2.Focus()
                TextBox2_Validated(sender, e)
                KeyAscii = 0
            End If

            If KeyAscii = 42 And TextBox2.ReadOnly = False Then
                MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "", "", Nothing, "100")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label19.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "TextBox CODIGO VENDEDORES"

    ''' <summary>
    ''' '*' opens the seller search, whose result fills Tag, Text and Label29. Enter jumps to the
    ''' product code box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "", Nothing, "100")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "TextBox TIMBRADO "

    ''' <summary>
    ''' Enter here moves straight to the product code box.
    ''' </summary>
    Private Sub TextBox18_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        '26/01/2016
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        '26/01/2016
    End Sub

#End Region

#Region "TextBox CODIGO MONEDAS "

    ''' <summary>
    ''' The currency fields chain on Enter: TextBox6 to TxtMoneda1, TxtMoneda1 to TxtMoneda17, then
    ''' TxtMoneda17 to the product code box. '*' on TextBox6 opens the currency search, which fills
    ''' only Tag and Text.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", Nothing, "100")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox6.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda17.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "TextBox COD. PRODUCTOS "

    ''' <summary>
    ''' '*' on an editable box opens the product search over PRODUCTOS joined with IVA, filtered by
    ''' the condition starting with P.PRODUCTOACTIVO = 1. Its extra column shows the highest
    ''' PRECIOVENTA times the IVA coefficient, rounded to whole units, or '0' when there is no
    ''' price. For example, 100 with a coefficient of 1.1 shows 110. Tag receives the key as
    ''' returned, without Val.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 And TextBox9.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ",
                                "", "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO), '0')))", "Precio", "", "", "", "", "", "", "", "", Nothing, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If

        ' Enter on an empty code ends line entry. The line fields are cleared; with no lines yet,
        ' focus goes to cancel, otherwise VerificaContadoCredito runs. Enter with a code moves on
        ' to TxtMoneda3.
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                limpiarDetalle()
                If detVentas.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    VerificaContadoCredito()
                End If
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The line fields chain on Enter: TxtMoneda33 goes to TxtMoneda3, TxtMoneda3 goes to
    ''' TxtMoneda4, and the line is added through the txtFocus marker from TxtMoneda4 or TxtMoneda5.
    ''' </summary>
    Private Sub txtmoneda33_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub


    Private Sub txtmoneda3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' When TxtMoneda4 is read-only, TxtMoneda5 is skipped and the line is added at once.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TxtMoneda4.ReadOnly = True Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub txtmoneda5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' The installment entry fields form a loop: TxtMoneda16 to TextBox25, TextBox25 to
    ''' TxtMoneda13, and then TxtMoneda13 sets the textfocus2 marker. That marker runs
    ''' agregarNuevaCuota and agregarcuotas and returns to TxtMoneda16.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub txtmoneda13_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Enter here only moves focus on to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "TextBox DETALLE DE COBRANZA"

    Private Sub TextBox25_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The installment header chains on Enter: the due date box goes to the count spinner, and the
    ''' spinner goes to accept.
    ''' </summary>
    Private Sub TextBox22_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            NumericUpDown1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region " PRESUPUESTO VENTAS "

    ''' <summary>
    ''' Enter has no action here; only keys already set to 0 are marked handled.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            '26/01/2016 
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        '26/01/2016
    End Sub

#End Region

End Class
End Namespace
