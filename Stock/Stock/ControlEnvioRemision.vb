' Runs a sales report screen. The user fills optional from/to ranges for branch, client, seller,
' voucher type, sale number, zone and currency, a date window with optional times, a required
' report currency and rate, and price and payment options, then presses cmdMostrar. Validaciones
' checks the input. ArmarCondicion turns the filled fields into SQL text kept in the form-level
' condiciones and orden fields, and ControlVenta sends that text and the raw field values to
' informe.infControlCargaVentas and shows the result in a maximized Crystal Reports viewer. Key
' handlers move focus with Enter and the arrow keys, and Validated handlers look up each range
' value as focus leaves it.
Namespace Stock
Partial Public Class ControlEnvioRemisión
    Inherits MetroFramework.Forms.MetroForm

#Region "EVENTOS DE UIs"

    ''' <summary>
    ''' Enter (character code 13) moves on to the first time picker, and the asterisk (42) passes
    ''' Fecha2.Mensaje to Mensaje. Neither key is marked handled, so the control still receives the
    ''' keystroke itself.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then DateTimePicker1.Focus()
        If key = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Enter walks forward through the time pickers toward the currency field. This is the only way
    ''' the keyboard reaches them, because the arrow-key ring below skips both pickers.
    ''' </summary>
    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then DateTimePicker2.Focus()
        ' The asterisk checks the picker and loads today. The short date string carries no time,
        ' so converting it back to a Date gives midnight and drops any time chosen earlier.
        If key = 42 Then
            DateTimePicker1.Checked = True
            DateTimePicker1.Value = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Works like the first picker: Enter moves on to the report currency, and the asterisk checks
    ''' the picker and sets today at midnight.
    ''' </summary>
    Private Sub DateTimePicker2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then txtNumSucursalDesde9.Focus()
        If key = 42 Then
            DateTimePicker2.Checked = True
            DateTimePicker2.Value = Now.ToShortDateString
        End If
    End Sub
#End Region

#Region "TXT MONEDA"

    ''' <summary>
    ''' Each keystroke is tested against StringCadena; a character missing from it is zeroed and
    ''' then swallowed through e.Handled. The zeroing happens first, so the asterisk lookup below
    ''' runs only if StringCadena itself contains an asterisk.
    ''' </summary>
    Private Sub txtNumSucursalDesde9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde9.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then TxtMoneda1.Focus()
        End If

        If key = 42 Then
            ' Buscar_Tabla is given the MONEDA table, its description, code and number columns and
            ' a title. The chosen row is read back from the shared Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas fields.
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            ' A zero key counts as no choice and leaves the field untouched. Otherwise the code
            ' goes into Tag, which ControlVenta later sends as the report currency, while Text
            ' shows the number and Label12 shows the description.
            If Not Campo_clave_tablas = 0 Then
                txtNumSucursalDesde9.Tag = Campo_clave_tablas
                txtNumSucursalDesde9.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key makes the handler swallow the asterisk, so it never appears in the
            ' box.
            key = 0
        End If
        If key = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' The rate box accepts only characters in StringCadena. Enter jumps straight to cmdMostrar, so
    ''' the report can be requested from the keyboard right after the rate is typed.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then cmdMostrar.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub
#End Region


#Region "TRASLADO DEL DESDE AL HASTA CON LAS FLECHAS DIRECCIONALES"
    ''' <summary>
    ''' Up and Down walk a closed ring: branch, client, seller, voucher type, sale number, zone and
    ''' currency ranges, then Fecha1, Fecha2, the report currency and the rate, which wraps back
    ''' here. Setting Handled keeps the textbox from also acting on the arrow key.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                txtNumSucursalHasta.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalDesde.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalHasta.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                textbox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub textbox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                textbox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub textbox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox10.Focus()
                e.Handled = True
            Case Keys.Down
                textbox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub textbox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox11.Focus()
                e.Handled = True
            Case Keys.Down
                textbox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub textbox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox12.Focus()
                e.Handled = True
            Case Keys.Down
                textbox14.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub textbox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox13.Focus()
                e.Handled = True
            Case Keys.Down
                textbox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub textbox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox14.Focus()
                e.Handled = True
            Case Keys.Down
                textbox16.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub textbox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox15.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down leaves the last range field for the date fields.
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox16.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from Fecha2 skips over the two time pickers, which only Enter reaches.
                txtNumSucursalDesde9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtNumSucursalDesde9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalDesde9.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the rate wraps to the first range field, closing the ring that
                ' txtNumSucursalDesde's Up key opens.
                txtNumSucursalDesde.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

#Region "FUNCIONES DEL MODULO"
    Private Sub cmdLimpiar_Click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' The order matters. ArmarCondicion fills condiciones and orden, which ControlVenta reads, and
    ''' Validaciones must pass first so that reversed ranges, an empty currency or an empty rate
    ''' never reach the query.
    ''' </summary>
    Private Sub cmdMostrar_Click(sender As Object, e As EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ControlVenta()
        End If
    End Sub

    ''' <summary>
    ''' Turns the option controls into numeric codes, then asks informe.infControlCargaVentas for
    ''' the report data. Each range value is passed next to its description label so the report can
    ''' print both. canautoriza stays 0 on every call.
    ''' </summary>
    Private Sub ControlVenta()

        Dim canautoriza As Byte = 0
        Dim discriminaIva As Byte
        Dim TipoPrecio As Byte
        Dim ModalidadPago As Byte

        ' discriminaIva is 1 when FlatCheckBox2 is ticked and 0 otherwise.
        If FlatCheckBox2.Checked = True Then
            discriminaIva = 1
        Else
            discriminaIva = 0
        End If
        ' TipoPrecio is 1 or 2 for the first two buttons and 3 when neither is checked.
        ' ArmarCondicion adds a V.TIPOPRECIO filter only for the first two, so with 3 the
        ' condition text places no limit on price type.
        If FlatRadioButton1.Checked Then
            TipoPrecio = 1
        ElseIf FlatRadioButton2.Checked Then
            TipoPrecio = 2
        Else
            TipoPrecio = 3
        End If
        ' ModalidadPago is 1 or 2 for FlatRadioButton4 or FlatRadioButton5, and 3 when neither of
        ' them is checked.
        If FlatRadioButton4.Checked Then
            ModalidadPago = 1
        ElseIf FlatRadioButton5.Checked Then
            ModalidadPago = 2
        Else
            ModalidadPago = 3
        End If


        ' A new viewer form and a new report object are made on each click, so every press opens
        ' another window and leaves earlier ones open.
        Ver = New VerInformes()
        reporte = New infControlEnvioRemisión
        ' txtNumSucursalDesde9.Tag holds the code stored by the asterisk lookup, not the typed
        ' text. A number typed by hand without the lookup leaves Tag at whatever value it held
        ' before. condiciones and orden come from the ArmarCondicion call that ran just before.
        reporte.SetDataSource(informe.infControlCargaVentas(txtNumSucursalDesde9.Tag, Label12.Text,
TxtMoneda1.Text, canDecimales, txtNumSucursalDesde.Text, lblDescripSucursalDesde.Text,
txtNumSucursalHasta.Text, lblDescripSucursalHasta.Text,
    TextBox3.Text, Label7.Text, TextBox4.Text, Label7.Text,
    TextBox5.Text, Label15.Text, TextBox6.Text, Label14.Text,
    TextBox9.Text, Label17.Text, textbox10.Text, Label20.Text, textbox11.Text, textbox12.Text,
    textbox13.Text, Label27.Text, textbox14.Text, Label29.Text, textbox15.Text, Label32.Text, textbox16.Text, Label35.Text,
   Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, canautoriza, discriminaIva, TipoPrecio, ModalidadPago, orden))
        ' The group tree panel is hidden, the window opens maximized, and Show returns at once
        ' without blocking this form.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Doubles every single quote so that a typed value stays inside the quoted SQL literal it is
    ''' pasted into. For example, a'b becomes a''b.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condiciones from empty on each call, so filters from an earlier run never carry
    ''' over. Each from/to pair adds at most one of three forms: both bounds, only the lower bound,
    ''' or only the upper bound. An empty pair adds nothing. Each clause starts with AND, so the
    ''' text reads as SQL only after an existing predicate.
    ''' </summary>
    Private Sub ArmarCondicion()

        condiciones = ""
        '# SUCURSAL
        If (txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0) Then
            ' Example: from 5 and to 12 gives AND S.NUMSUCURSAL >= '5' AND S.NUMSUCURSAL <= '12'.
            ' The values are quoted, so they are compared as text unless the server converts them.
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + TextoSql(txtNumSucursalDesde.Text.Trim) + "' AND S.NUMSUCURSAL <= '" + TextoSql(txtNumSucursalHasta.Text.Trim) + "' "
        End If
        If (txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length = 0) Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + TextoSql(txtNumSucursalDesde.Text.Trim) + "' "
        End If
        If (txtNumSucursalDesde.Text.Trim.Length = 0 And txtNumSucursalHasta.Text.Trim.Length <> 0) Then
            condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + TextoSql(txtNumSucursalHasta.Text.Trim) + "' "
        End If

        '# CLIENTE
        If (TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0) Then
            ' Client numbers follow the same three cases as branches, on the CL alias.
            condiciones = condiciones + "AND CL.NUMCLIENTE >= '" + TextoSql(TextBox3.Text.Trim) + "' AND CL.NUMCLIENTE <= '" + TextoSql(TextBox4.Text.Trim) + "' "
        End If
        If (TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0) Then
            condiciones = condiciones + "AND CL.NUMCLIENTE >= '" + TextoSql(TextBox3.Text.Trim) + "' "
        End If
        If (TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0) Then
            condiciones = condiciones + "AND CL.NUMCLIENTE <= '" + TextoSql(TextBox4.Text.Trim) + "' "
        End If

        '# VENDEDOR
        If (TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0) Then
            ' Seller numbers use the same pattern on the VE alias, with both ends trimmed.
            condiciones = condiciones + "AND VE.NUMVENDEDOR >= '" + TextoSql(TextBox5.Text.Trim) + "' AND VE.NUMVENDEDOR <= '" + TextoSql(TextBox6.Text.Trim) + "' "
        End If
        If (TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0) Then
            condiciones = condiciones + "AND VE.NUMVENDEDOR >= '" + TextoSql(TextBox5.Text.Trim) + "' "
        End If
        If (TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0) Then
            condiciones = condiciones + "AND VE.NUMVENDEDOR <= '" + TextoSql(TextBox6.Text.Trim) + "' "
        End If

        '# TIPO DE COMPROBANTE
        If (TextBox9.Text.Length <> 0 And textbox10.Text.Length <> 0) Then
            ' From here on, the lengths are taken without Trim, so a field holding only spaces
            ' still counts as filled and adds a clause.
            condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + TextoSql(TextBox9.Text) + "' AND T.NUMTIPOCOMPRO <= '" + TextoSql(textbox10.Text) + "' "
        End If
        If (TextBox9.Text.Length <> 0 And textbox10.Text.Length = 0) Then
            condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + TextoSql(TextBox9.Text) + "'"
        End If
        If (TextBox9.Text.Length = 0 And textbox10.Text.Length <> 0) Then
            condiciones = condiciones + "AND T.NUMTIPOCOMPRO <= '" + TextoSql(textbox10.Text) + "' "
        End If

        '# NUMERO DE VENTA
        If (textbox11.Text.Length <> 0 And textbox12.Text.Length <> 0) Then
            ' Sale numbers are bounded on V.NUMVENTA, the same sale table whose dates are filtered
            ' below.
            condiciones = condiciones + "AND V.NUMVENTA >= '" + TextoSql(textbox11.Text) + "' AND V.NUMVENTA <= '" + TextoSql(textbox12.Text) + "' "
        End If
        If (textbox11.Text.Length <> 0 And textbox12.Text.Length = 0) Then
            condiciones = condiciones + "AND V.NUMVENTA >= '" + TextoSql(textbox11.Text) + "'"
        End If
        If (textbox11.Text.Length = 0 And textbox12.Text.Length <> 0) Then
            condiciones = condiciones + "AND V.NUMVENTA <= '" + TextoSql(textbox12.Text) + "' "
        End If

        '# ZONA
        If (textbox13.Text.Length <> 0 And textbox14.Text.Length <> 0) Then
            condiciones = condiciones + "AND Z.NUMZONA >= '" + TextoSql(textbox13.Text) + "' AND Z.NUMZONA <= '" + TextoSql(textbox14.Text) + "' "
        End If
        If (textbox13.Text.Length <> 0 And textbox14.Text.Length = 0) Then
            condiciones = condiciones + "AND Z.NUMZONA >= '" + TextoSql(textbox13.Text) + "'"
        End If
        If (textbox13.Text.Length = 0 And textbox14.Text.Length <> 0) Then
            condiciones = condiciones + "AND Z.NUMZONA <= '" + TextoSql(textbox14.Text) + "' "
        End If

        '# MONEDA
        If (textbox15.Text.Length <> 0 And textbox16.Text.Length <> 0) Then
            ' This range filters the sales by M.NUMMONEDA. It is separate from the single report
            ' currency chosen in txtNumSucursalDesde9, which only goes to the report call.
            condiciones = condiciones + "AND M.NUMMONEDA >= '" + TextoSql(textbox15.Text) + "' AND M.NUMMONEDA <= '" + TextoSql(textbox16.Text) + "' "
        End If
        If (textbox15.Text.Length <> 0 And textbox16.Text.Length = 0) Then
            condiciones = condiciones + "AND M.NUMMONEDA >= '" + TextoSql(textbox15.Text) + "'"
        End If
        If (textbox15.Text.Length = 0 And textbox16.Text.Length <> 0) Then
            condiciones = condiciones + "AND M.NUMMONEDA <= '" + TextoSql(textbox16.Text) + "' "
        End If

        '# VENTAS
        If (FlatCheckBox1.Checked = True) Then
            Dim hola = DateTimePicker1.Text
            '------------------------------------------------------------------
            '                     USAR FECHA GRABACION DE LA VENTA
            '------------------------------------------------------------------
            If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
                ' With the recording date, each date string is joined by a space to its picker's
                ' text, so the CAST receives one literal holding a date and a time and the window
                ' can begin and end partway through a day. When a date is empty, its bound and its
                ' time are both left out.
                condiciones = condiciones + "AND V.FECGRA >= CAST('" & Fecha1.FechaCadena & " " & DateTimePicker1.Text & "' AS DATETIME) AND V.FECGRA <= CAST('" & Fecha2.FechaCadena & " " & DateTimePicker2.Text & "' AS DATETIME) "
            End If
            If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "") Then
                condiciones = condiciones + "AND V.FECGRA >= CAST('" & Fecha1.FechaCadena & " " & DateTimePicker1.Text & "' AS DATETIME) "
            End If
            If (Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "") Then
                condiciones = condiciones + "AND V.FECGRA <= CAST('" & Fecha2.FechaCadena & " " & DateTimePicker2.Text & "' AS DATETIME) "
            End If
        Else
            '------------------------------------------------------------------
            '                     USAR FECHA DE ENTREGA DE LA VENTA
            '------------------------------------------------------------------
            If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
                ' The delivery date is compared with bare dates; the pickers' times play no part
                ' here, and the CAST of a date alone stands for midnight of that day.
                condiciones = condiciones + "AND V.FECHAENTREGA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAENTREGA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            End If
            If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "") Then
                condiciones = condiciones + "AND V.FECHAENTREGA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
            End If
            If (Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "") Then
                condiciones = condiciones + "AND V.FECHAENTREGA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            End If
        End If
        ' Only the first two price buttons add a filter; any other choice leaves V.TIPOPRECIO
        ' unrestricted.
        If FlatRadioButton1.Checked Then
            condiciones = condiciones + " AND V.TIPOPRECIO = 1 "
        ElseIf FlatRadioButton2.Checked Then
            condiciones = condiciones + " AND V.TIPOPRECIO = 2 "
        End If
        ' Likewise, only FlatRadioButton4 or FlatRadioButton5 add a V.MODALIDADPAGO filter; with
        ' neither checked, payment mode is not limited.
        If FlatRadioButton4.Checked Then
            condiciones = condiciones + " AND V.MODALIDADPAGO = 0 "
        ElseIf FlatRadioButton5.Checked Then
            condiciones = condiciones + " AND V.MODALIDADPAGO = 1 "
        End If

        ' orden names the same date column that the filter above used. It is written into the
        ' ORDER BY and is also passed on its own to infControlCargaVentas.
        If (FlatCheckBox1.Checked = True) Then
            orden = "V.FECGRA"
        Else
            orden = "V.FECHAENTREGA"
        End If
        ' The ORDER BY closes the text, so any later condition would have to be inserted before
        ' it. Rows sort by branch number, then by the chosen date cast to DATETIME, then by NUMERO
        ' and LINEANUMERO.
        condiciones = condiciones + " ORDER BY NUMSUCURSAL, CAST(" + orden + " AS DATETIME)/*, VENDEDOR*/, NUMERO, LINEANUMERO "
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order and stop at the first failure, which shows a message,
    ''' focuses the field to correct and returns False. True means every check passed. A range is
    ''' checked only when both of its ends are filled.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If (txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0) Then
            ' This compares the text as typed, not as numbers, as the filter on the VARCHAR
            ' NUMSUCURSAL does in ArmarCondicion.
            If (txtNumSucursalDesde.Text > txtNumSucursalHasta.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                txtNumSucursalHasta.Focus()
                Return False
            End If
        End If

        If (TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0) Then
            ' This also compares as text. For example, from 9 and to 10 is rejected, because the
            ' character 9 sorts after 1 even though 9 is smaller as a number.
            If (TextBox3.Text > TextBox4.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If (TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0) Then
            ' The seller range gets the same text comparison, and on failure focus goes to the
            ' upper bound.
            If (TextBox5.Text > TextBox6.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        ' The report currency and its rate must both be filled, while every range and both dates
        ' may stay empty.
        If txtNumSucursalDesde9.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            txtNumSucursalDesde9.Focus()
            Return False
        End If
        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If


        ' The dates are compared as Date values through FechaDate, only when both strings are
        ' filled, so equal dates pass.
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            If (Fecha2.FechaDate < Fecha1.FechaDate) Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        ' The times are checked only with the recording date, since only then do they take part in
        ' the filter. When both dates are given, each time is compared together with its date.
        If (FlatCheckBox1.Checked = True) Then
            ' Example: with one date empty, 18:00 and 08:00 sit on the same base day, so the check
            ' fails. With both dates given and the second a day later, the same times pass,
            ' because each time is added to its own date first.
            Dim ambas As Boolean = (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "")
            Dim desde As Date = If(ambas, Fecha1.FechaDate.Date, Date.MinValue).Add(CDate(DateTimePicker1.Text).TimeOfDay)
            Dim hasta As Date = If(ambas, Fecha2.FechaDate.Date, Date.MinValue).Add(CDate(DateTimePicker2.Text).TimeOfDay)
            If (hasta < desde) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                DateTimePicker2.Focus()
                Return False
            End If
        End If

        Return True
    End Function
#End Region

#Region "VALIDACIONES GRALES"

    ''' <summary>
    ''' Runs when focus leaves the lower branch field. funcion.descripcion_rango receives the box,
    ''' the label beside it, the key column, the table, the description column and EmpCodigo, and
    ''' any text it returns is handed to Mensaje.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        Mensaje(funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL",
                                          EmpCodigo))
    End Sub

    ''' <summary>
    ''' Performs the same lookup for the upper branch bound, into that bound's own label.
    ''' </summary>
    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Mensaje(funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL",
                        EmpCodigo))
    End Sub


    ''' <summary>
    ''' Voucher types are looked up in TIPOCOMPROBANTE, with DESCOMPROBANTE as the description.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label17, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub textbox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox10.Validated
        Mensaje(funcion.descripcion_rango(textbox10, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub


    ''' <summary>
    ''' The description expression converts FECHAVENTA with SQL Server style 103, which is
    ''' day/month/year, so the label shows the sale date instead of a name.
    ''' </summary>
    Private Sub textbox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox11.Validated
        Mensaje(funcion.descripcion_rango(textbox11, Label23, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)",
                              EmpCodigo))
    End Sub

    Private Sub textbox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox12.Validated
        Mensaje(funcion.descripcion_rango(textbox12, Label25, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)",
                        EmpCodigo))
    End Sub

    ''' <summary>
    ''' Zone bounds are described from DESZONA in ZONA.
    ''' </summary>
    Private Sub textbox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox13.Validated
        Mensaje(funcion.descripcion_rango(textbox13, Label27, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub

    Private Sub textbox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox14.Validated
        Mensaje(funcion.descripcion_rango(textbox14, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Currency bounds are described from DESMONEDA in MONEDA, the same table the asterisk lookup
    ''' on the report currency searches.
    ''' </summary>
    Private Sub textbox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox15.Validated
        Mensaje(funcion.descripcion_rango(textbox15, Label32, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub textbox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox16.Validated
        Mensaje(funcion.descripcion_rango(textbox16, Label35, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The description joins the right-trimmed surname and name with two spaces between them.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)",
                     EmpCodigo))
    End Sub

#End Region

End Class
End Namespace
