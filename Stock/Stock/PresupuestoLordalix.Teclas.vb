' Handles the keyboard and mouse for a quote entry form. Enter moves focus forward along a fixed
' field order, the arrow keys walk a separate circular order, and '*' (code 42) opens a lookup
' through Buscar_Tabla. After each lookup the handler reads the shared fields Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas, and copies them into the field's Tag, its Text
' and a label. F10 on the voucher type field loads a saved quote by replaying its header and each
' detail line through the same Validated handlers that typed input goes through. Clicking a grid
' row reloads that line for editing.
Imports System.Runtime.InteropServices
Imports Funcion

Namespace Stock
Partial Public Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

#Region "Código generado por el Diseñador de Windows Forms "

#End Region

    ''' <summary>
    ''' When cmdGrabar is disabled, grid clicks are ignored and focus goes to cmdNuevo. Otherwise
    ''' the click position is hit-tested to find the row, and that row's first column becomes Linea
    ''' before CargarLinea runs.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        ' Any error in the hit test or in loading the line is swallowed. The Finally block still
        ' returns focus to the product code box, whether or not the line was loaded.
        Try
            Dim dg As DataGrid
            dg = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)
            Linea = dgDetalle(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
            TextBox9.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Volcar1 and Volcar2 act as a hover pair. Moving over Volcar1 swaps it for Volcar2, and
    ''' leaving Volcar2 swaps them back, so only one is visible at a time.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Borrar1 and Borrar2 use the same hover swap as the Volcar pair.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Filters keys against a whitelist of letters, accented vowels, digits, a few symbols,
    ''' Backspace, Enter, space and '*'. Any other key is set to 0 and swallowed at the end. For
    ''' example, '%' is not in the list, so InStr returns 0 and the key is discarded. '*' passes the
    ''' filter and then triggers the branch lookup.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strValidos As Object
        strValidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(CType(strValidos, String), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            ' Branch lookup. Afterwards a key of "0" means nothing was chosen, and the field keeps
            ' its previous contents.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                ' Tag keeps the numeric key used by later code, while Text shows the branch number
                ' the user sees.
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the branch field, this handler does not filter characters. Enter jumps straight to
    ''' the customer field and skips Fecha1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' Voucher type lookup, filtered with a VENTAS = 0 condition. The chosen key, number
            ' and description go to TextBox3 and Label20.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "VENTAS = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        ' '*' on the date field shows the control's own Mensaje text in the popup instead of
        ' opening a lookup.
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, WinPopup1)

            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Customer field. Keys not found in StringCadena are dropped. Of the accepted keys, Enter
    ''' moves to txtFormaCobro, '+' creates a customer and '*' searches for one.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtFormaCobro.Focus()
            End If

            ' '+' opens the quick customer dialog, passing the current branch key from
            ' TextBox17.Tag. On OK the new customer number and name are copied in. On cancel, the
            ' customer Tag, Text and label are all cleared.
            If KeyAscii = 43 Then
                Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
                Dim cliente As New ClienteRapido
                cliente.codSucursal = TextBox17.Tag
                cliente.win = WinPopup1
                If cliente.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    TextBox2.Text = cliente.TextBox1.Text
                    Label19.Text = cliente.TextBox3.Text & " " & cliente.TextBox2.Text
                Else
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""

                End If
                cliente.Dispose()
                ' After the dialog closes, the form is re-enabled and TextBox2_Validated is called
                ' directly. This processes the new or cleared number at once, rather than waiting
                ' for focus to leave the field.
                Me.Enabled = True
                TextBox2.Focus()
                TextBox2_Validated(sender, e)
                ' Zeroing the key here makes the final check swallow the '+' so it never reaches
                ' the text.
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                ' Customer lookup shown by surname and first name, with extra RUC and cédula
                ' columns to help pick the right customer.
                Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Val(Campo_clave_tablas)
                    TextBox2.Text = Campo_numero_tablas
                    Label19.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Salesperson field: Enter moves to TextBox18, and '*' looks up the salesperson into TextBox7
    ''' and Label29.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter here goes straight to the product code box, skipping the currency fields that the
    ''' arrow keys still visit.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Currency field: '*' fills only the Tag and Text, with no description label. Enter moves to
    ''' TxtMoneda1.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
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

    ''' <summary>
    ''' Handles TxtMoneda1, not a control named after the method. Enter moves on to TxtMoneda17.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda17.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from TxtMoneda17 ends the header section and moves to product entry.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product code box, the start of each detail line.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            ' Product lookup over products joined to line and brand, limited to active products,
            ' with extra columns for original code, entry date, brand and line. Unlike the other
            ' lookups, the key goes into Tag without Val.
            Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ DESMARCA", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        ' Enter on an empty product code clears the pending line. With no detail rows yet, focus
        ' goes to cmdCancelar; otherwise VerificaContadoCredito runs. A filled code moves on to
        ' the quantity field.
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                limpiarDetalle()

                If detPresupuesto.Rows.Count = 0 Then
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
    ''' From quantity, Enter skips the discount field when it is disabled and goes straight to the
    ''' price.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If txtDescuento.Enabled Then
                txtDescuento.Focus()
            Else
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtdESCuento_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescuento.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' When the price is read-only, the line is finished from here. The marker "linea" is written
    ''' into txtFocus before it takes focus, the same step TxtMoneda5 takes.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TxtMoneda4.ReadOnly Then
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

    ''' <summary>
    ''' Last field of a detail line. It ends the line with the "linea" marker in txtFocus.
    ''' </summary>
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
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
    ''' Enter on TxtMoneda10 only moves focus to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow navigation forms a ring: TextBox17, TextBox3, Fecha1, TextBox2, TextBox7, TextBox18,
    ''' TextBox6, TxtMoneda1, TxtMoneda17, TextBox9, TxtMoneda3, TxtMoneda4, TxtMoneda5, then back
    ''' to TextBox17. Up walks the ring in reverse, so Up here wraps to TxtMoneda5.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select

        ' F10 on the voucher type field starts loading a saved quote. Marking the key handled
        ' keeps the control from acting on it as well.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido()
        End If
    End Sub
    ''' <summary>
    ''' Resetting Campo_clave_tablas to 0 before the lookup ensures a cancelled search is not
    ''' mistaken for an earlier selection. espedido is set before the search runs.
    ''' </summary>
    Private Sub CargarPedido()
        Campo_clave_tablas = 0
        espedido = True
        ' Lists only quotes with ESTADO 0, with no VENTAS row whose CODPEDIDO points at them, and
        ' whose voucher type is not 'FAC'. Each row shows voucher type and number, salesperson,
        ' customer and date.
        Buscar_Tabla("PRESUPUESTOVENTAS PV INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = PV.CODCOMPROBANTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = PV.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = PV.CODCLIENTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(PV.NUMPRESUPUESTO)", "PV.CODPRESUPUESTO", "PV.NUMPRESUPUESTO", "Buscar Presupuesto", "PV.ESTADO = 0 /*AND ISNULL(PV.DIRENVIO, '') = '' */ AND (SELECT  COUNT(*) FROM VENTAS V WHERE V.CODPEDIDO = PV.CODPRESUPUESTO) = 0 AND TC.NUMTIPOCOMPRO <> 'FAC' AND PV.CODEMPRESA = ", "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "PV.FECHAPRESUPUESTO", "Fecha", "", "", "")
        ' With no quote chosen, the form is cleared, a new document is started and focus returns
        ' to the voucher type field.
        If Campo_clave_tablas = 0 Then
            limpiar()
            Nuevo()
            TextBox3.Focus()

            Exit Sub
        End If

        CargarPedido(Campo_clave_tablas)

        ' After loading, the price list stays locked to the one taken from the quote. Payment
        ' method, voucher type, date, customer and salesperson stay editable, and focus goes to
        ' the product box for more lines.
        txtTipoLista.Enabled = False

        txtFormaCobro.Enabled = True

        TextBox3.Enabled = True
        Fecha1.Enabled = True

        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Both queries run before the Try. The header is read from the first row returned for this
    ''' quote and the current company.
    ''' </summary>
    Private Sub CargarPedido(CodPresupuesto As Long)
        Dim row As DataRow = sentPresupuesto.getPresupuestoCabecera(CodPresupuesto, EmpCodigo).Rows(0)
        Dim detalle As DataTable = sentPresupuesto.getPresupuestoDetalle(CodPresupuesto)

        Try
            ' Each header value is written the same way a user would enter it. Where a Validated
            ' handler exists (discount, customer), it is called directly so its lookups and
            ' calculations run as they would for typed input.
            TextBox17.Tag = row("CODSUCURSAL")
            TextBox17.Text = row("NUMSUCURSAL")
            Label31.Text = row("DESSUCURSAL")
            txtTipoLista.Tag = row("CODLISTA")
            txtTipoLista.Text = row("NUMLISTA")
            Label39.Text = row("DESLISTA")
            TxtMoneda17.TextoSQL(row("PORCENTAJEDESCUENTO"))
            TxtMoneda17_Validated(Nothing, Nothing)
            TextBox2.Text = row("NUMCLIENTE")
            TextBox2_Validated(Nothing, Nothing)
            TextBox7.Tag = row("CODVENDEDOR")
            TextBox7.Text = row("NUMVENDEDOR")
            Label29.Text = row("DESVENDEDOR")
            ' Each detail row is replayed in the same order as the Enter chain: product code,
            ' quantity, discount, gross price. Volcar2_Click then commits the line, as if the user
            ' had clicked the dump button.
            For Each rowDet As DataRow In detalle.Rows
                TextBox9.Text = rowDet("CODIGOBARRA")
                TextBox9_Validated(Nothing, Nothing)
                txtFormaCobro.Focus()
                TxtMoneda3.TextoSQL(rowDet("CANTIDAD"))
                TxtMoneda3_Validated(Nothing, Nothing)
                txtDescuento.TextoSQL(rowDet("DESCUENTO"))
                TxtMoneda4.TextoSQL(rowDet("PRECIOVENTABRUTO"))
                txtmoneda4_Validated(Nothing, Nothing)
                TxtMoneda42_Validated(Nothing, Nothing)
                Volcar2_Click(Nothing, Nothing)
            Next
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' TxtMoneda2 sits outside the main ring. Up leads to TxtMoneda1 and Down to the customer
    ''' field.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox4 uses the same neighbours as TextBox3 in the arrow ring.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub

    ''' <summary>
    ''' TxtMoneda6 is also outside the ring. Up goes to TxtMoneda5 and Down to the product code box.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Once focus leaves the branch field, the typed number is checked against SUCURSAL for the
    ''' current company, passing cmdGrabar, TextBox17 and Label31 to the check. Its result is shown
    ''' in the popup.
    ''' </summary>
    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox17, Me.Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub
End Class
End Namespace
