' Keyboard handling and grid refresh for the wholesale sales form. Every KeyPress handler turns
' the typed character into a code; a code of 0 means the key is swallowed by setting e.Handled.
' Enter moves focus forward along fixed chains of fields. '*' (code 42) opens a lookup through
' Buscar_Tabla or Buscar_Tabla_Ultimo, whose result is then read back from the shared fields
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas, so those fields must be
' read right after the call. The KeyDown handlers move focus up and down with the arrow keys, and
' the two MostrarDataGrid methods rebind the instalment and quote grids and choose which button or
' field gets focus.
Namespace Stock
Partial Public Class VentasMayoristas

    ''' <summary>
    ''' Rebinds the instalment grid to detCobranza. When rows exist, it takes the instalment count
    ''' and the first due date from them and recomputes totals. When there are no rows, it fills
    ''' defaults only if TextBox1 is empty, and otherwise zeroes the count and clears the date.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            ' The grid is detached first, so the binding below starts from the table's current
            ' rows. In the empty case the grid stays detached.
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count > 0 Then
                ' Assigning Value can raise NumericUpDown1_ValueChanged, whose guards decide
                ' whether GeneraCuotas runs. At this point TextBox22 still holds its previous
                ' text, because the first row's date is copied into it on the next line.
                NumericUpDown1.Value = detCobranza.Rows.Count
                TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                MakeTotalesCobranza()
                DgCuotas.DataSource = detCobranza
                Dim a As Integer = detCobranza.Rows.Count - 1
                ' DataGridCell takes (row, column), so Count - 1 selects the last instalment. With
                ' 3 rows the current cell becomes row 2, column 0.
                DgCuotas.CurrentCell = New DataGridCell(a, 0)
            Else
                If TextBox1.Text = "" Then
                    NumericUpDown1.Value = cantidadcuotas
                    ' The default first due date is the invoice date plus frecuencia days. With
                    ' frecuencia = 30, the due date falls thirty days after Fecha1.
                    TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                Else
                    NumericUpDown1.Value = 0
                    TextBox22.ResetText()
                End If
                ' Clearing the table styles drops any column layout left from an earlier binding,
                ' so the empty grid shows no stale columns.
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
            ' An empty TextBox1 keeps the form editable: Cancel stays enabled and focus goes to
            ' the due date. Otherwise Cancel is disabled and focus goes straight to Accept.
            If TextBox1.Text = "" Then
                btCancelar.Enabled = True
                TextBox22.Focus()
            Else
                btCancelar.Enabled = False
                btAceptar.Focus()
            End If
        Catch ex As Exception
            ' Any error is shown in the popup and swallowed, so the caller continues as if the
            ' refresh succeeded.
            Mensaje(ex.Message, WinPopup1)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Same rebinding pattern as MostrarDataGrid, applied to the quote grid and dtPresupuestoVenta.
    ''' It has no Try block, so errors reach the caller.
    ''' </summary>
    Private Sub MostrarDataGridPresupuesto()

        dgPresupuestoVenta.DataSource = Nothing
        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim a As Integer = dtPresupuestoVenta.Rows.Count - 1
            dgPresupuestoVenta.CurrentCell = New DataGridCell(a, 0)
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

    Private Sub NumericUpDown1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Instalments are regenerated only while TextBox1 is empty and TxtMoneda12 has a value.
        ' Otherwise a changed count is left as it is.
        If TextBox1.Text <> "" Or TxtMoneda12.Text = "" Then Exit Sub
        ' `Or` does not short-circuit in VB, so IsDate is evaluated even for empty text. That is
        ' harmless here. The check guarantees that CDate on the next test cannot fail.
        If TextBox22.Text = "" Or IsDate(TextBox22.Text) = False Then
            Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        ' A due date equal to the invoice date passes this check; only an earlier date is
        ' rejected.
        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        GeneraCuotas()
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' The character is converted to its code so it can be compared with key constants.
        ' Keys.Enter and Keys.Return are both 13, matching the carriage return that Enter
        ' produces.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Whitelist for the branch field: letters including ñ and accented vowels, digits, a few
        ' symbols, backspace, carriage return, space and '*'. Anything else is turned into code 0
        ' and discarded at the end of the handler.
        Dim cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Return) & " *"
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        If KeyAscii = Keys.Enter Then
            TextBox3.Focus()
        End If

        ' '*' opens the branch lookup only when the box is editable. A key of "0" means nothing
        ' was chosen, in which case the current values stay. The key goes to Tag, the visible
        ' number to Text and the name to Label31. Handled is set so the '*' itself is never typed.
        If KeyAscii = 42 And TextBox17.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> "0" Then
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
    ''' Unlike TextBox17, this handler has no character whitelist, so every character other than '*'
    ''' reaches the box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante")
            ' Here the lookup key is compared with the number 0, not the string "0", so the test
            ' relies on VB converting Campo_clave_tablas.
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

    Private Sub Fecha1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' On the date control, '*' shows the control's own message instead of opening a
            ' lookup.
            Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only characters in StringCadena_RUC are accepted. Any other character becomes 0 and
        ' skips every branch below.
        If InStr(StringCadena_RUC, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox7.Focus()
            End If
            ' '+' opens the client entry through CargarCliente whether or not a client is typed;
            ' an empty or "0" field only adds a prompt first. KeyAscii is then set to 0 so the '+'
            ' is swallowed at the end.
            If KeyAscii = 43 And TextBox2.ReadOnly = False Then

                If TextBox2.Text = "0" Or TextBox2.Text = "" Then
                    Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
                    CargarCliente()
                Else
                    CargarCliente()
                End If
                KeyAscii = 0
            End If
            If KeyAscii = 42 And TextBox2.ReadOnly = False Then
                ' The client lookup shows the trimmed "surname name" with RUC and Cédula columns.
                ' A key of 0 clears the client's Tag and name label.
                Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", " CODEMPRESA =", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "100")
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    ' The number and name are read again from CLIENTES by CODCLIENTE, rather than
                    ' taken from the lookup's shared fields.
                    TextBox2.Text = Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Dim s As String = ""
                    ' The e-mail is looked up by the client number just placed in TextBox2.Text,
                    ' not by the key. ISNULL turns a missing address into an empty string, and an
                    ' empty result and "0" are both reported as having no address.
                    s = Descripcion_Tabla("ISNULL(RTRIM(EMAIL),'')", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If s = "" Or s = "0" Then
                        Label53.Text = "No posee CORREO"
                    Else
                        Label53.Text = "Email: " & s
                    End If
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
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

    Private Sub TextBox18_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' After the currency lookup only Tag and Text are updated; no description label is set.
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = Keys.Enter Then
            ' Enter skips the exchange-rate field when it is disabled and goes on to the product
            ' code.
            If TxtMoneda1.Enabled = True Then
                TxtMoneda1.Focus()
            Else
                TextBox9.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TxtMoneda17.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 And TextBox9.ReadOnly = False Then
            ' The product lookup joins PRODUCTOS with IVA and lists only active products. Its
            ' price column is the highest PRECIOVENTA times the IVA coefficient, rounded by STR(…,
            ' 10, 0) to a whole number, or '0' when the product has no price row. For example, a
            ' top price of 1000 with a coefficient of 1.1 shows "1100".
            Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO), '0')))", "Precio", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        ' Enter on an empty product code ends line entry. The detail fields are cleared, then
        ' focus goes to Cancel when the sale has no lines, or VerificaContadoCredito runs when it
        ' has some. A non-empty code moves on to TxtMoneda33.
        If KeyAscii = Keys.Enter Then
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda33_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            ' When TxtMoneda4 is read-only, TxtMoneda5 is skipped. txtFocus gets the text "linea"
            ' before focus moves to it, the same marker used from TxtMoneda5.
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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            ' Last field of the product line: the "linea" marker is written to txtFocus before
            ' focus moves there.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter chain for this group: TxtMoneda16 to TextBox25 to TxtMoneda13, which ends by writing
    ''' "linea" into textfocus2 and focusing it.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox25_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Instalment entry order on Enter: due date, then instalment count, then the Accept button.
    ''' </summary>
    Private Sub TextBox22_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            NumericUpDown1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            btAceptar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only characters in Principal.StringCadena are accepted. Enter on an empty comprobante
        ' goes straight to Accept; otherwise it goes to the quote number.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                If TextBox8.Text = "" Then
                    cmdAceptarPresupuesto.Focus()
                Else
                    TextBox5.Focus()
                End If

            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante")
                ' A lookup key of 0 clears both Tag and Text, so a cancelled search leaves the
                ' field empty rather than keeping its old value.
                If Campo_clave_tablas = 0 Then
                    TextBox8.Tag = 0
                    TextBox8.Text = ""
                Else
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A quote number can't be typed before a comprobante type is chosen. Every key is
        ' swallowed, and focus returns to TextBox8 with a message.
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox8.Focus()
            e.Handled = True
        Else
            If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                If KeyAscii = Keys.Enter Then
                    ' Enter adds the typed quote to the sale through AgregarPresupuestoVenta.
                    AgregarPresupuestoVenta()
                End If
                If KeyAscii = 42 Then
                    ' The quote lookup lists only quotes for the client in TextBox2.Tag and the
                    ' comprobante in TextBox8.Tag that have ESTADO = 0 and are not already in
                    ' VENTASPRESUPUESTO.
                    Buscar_Tabla("PRESUPUESTOVENTAS", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "CODPRESUPUESTO", "NUMPRESUPUESTO", "Buscar Presupuesto de Venta", "CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODPRESUPUESTO NOT IN (SELECT CODPRESUPUESTO FROM VENTASPRESUPUESTO)  AND ESTADO = 0 AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                    If Campo_clave_tablas = 0 Then
                        TextBox5.Tag = 0
                        TextBox5.Text = ""
                    Else
                        TextBox5.Tag = Campo_clave_tablas
                        TextBox5.Text = Campo_numero_tablas
                    End If
                    e.Handled = True
                End If
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub TextBox19_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Container field: Enter on empty text goes to the container Accept button, otherwise to
        ' TxtMoneda28, then TxtMoneda30, then TextBox20.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                If TextBox19.Text = "" Then
                    cmdAceptarEnvase.Focus()
                Else
                    TxtMoneda28.Focus()
                End If

            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("ENVASE", "DESENVASE", "CODENVASE", "NUMENVASE", "Buscar Envase")
                If Campo_clave_tablas = 0 Then
                    TextBox19.Tag = 0
                    TextBox19.Text = ""
                    Label39.Text = ""
                Else
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label39.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Delete raises no KeyPress, so clearing TxtMoneda28 with Delete is handled on KeyDown.
    ''' </summary>
    Private Sub TxtMoneda28_KeyDownBorrar(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        If e.KeyCode = Keys.Delete Then
            TxtMoneda28.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda28_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TxtMoneda30.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TextBox20.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow-key handlers move focus without setting Handled. Down runs through TextBox17,
    ''' TextBox3, Fecha1, TextBox2, TextBox7, TextBox18, TextBox6, TxtMoneda1, TxtMoneda17,
    ''' TextBox9, TxtMoneda33, TxtMoneda3, TxtMoneda4 and TxtMoneda5, then wraps back to TextBox17.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            ' Up from the product code jumps back to the client field, not to TxtMoneda17 as the
            ' Down order would suggest.
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda33.Focus()
        End Select
        ' F10 loads transfers through CargarTransferencia, but only once a client has been chosen.
        ' Tag 0 means no client, so a message is shown and nothing is loaded.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            If TextBox2.Tag = 0 Then
                MsgBox("Para buscar transferencias debe indicar el cliente!!!", vbCritical, "Control de Acceso")
                Exit Sub
            Else
                CargarTransferencia()
            End If

        End If

    End Sub

    Private Sub txtmoneda33_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda33.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda13.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TxtMoneda2 and TextBox4 have their own Up/Down targets. TxtMoneda2 goes up to TxtMoneda1 and
    ''' down to TextBox2; TextBox4 goes up to TextBox3 and down to Fecha1.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

End Class
End Namespace
