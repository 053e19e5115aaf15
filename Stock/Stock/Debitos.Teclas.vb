' Keyboard and focus handling for the Debitos form: these handlers turn keystrokes into
' field-to-field navigation, table lookups and the start of saving a sale. Most KeyPress handlers
' share one pattern: Enter moves focus to the next field, "*" opens a Buscar_Tabla_Ultimo search
' whose choice comes back in Campo_clave_tablas (0 meaning nothing chosen), and a key code of 0
' ends with the key marked handled. Leaving the customer field runs TextBox2_Validated, which
' loads the customer's defaults into the form. Line-level actions are requested through txtFocus's
' text and focus, and the line amount fields call MoverLinea when they lose focus.
Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three line amount fields, TxtMoneda4 to TxtMoneda6, all report their loss of focus the
    ''' same way, passing themselves as sender and False.
    ''' </summary>
    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' The button does not add the line itself; it hands the request over as a command string in
    ''' txtFocus.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The text is set before Focus is called, so it is already in place when txtFocus receives
        ' focus.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' The key is copied into a local code. Setting that copy to 0 does not alter e.KeyChar; a
        ' key is only discarded by the final e.Handled check.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character missing from Principal.StringCadena becomes 0 and is swallowed at the end
        ' of the handler, so "*" and Enter only do something here if that string contains them.
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            ' Focus moves through TextBox20 and TextBox27 and ends on TextBox7. The intermediate
            ' Focus calls still raise those controls' focus events along the way.
            If KeyAscii = 13 Then
                TextBox20.Focus()
                TextBox27.Focus()
                TextBox7.Focus()
            End If

            ' "+" is swallowed while the customer field is editable, so it never reaches the text.
            If KeyAscii = 43 And TextBox2.ReadOnly = False Then
                KeyAscii = 0
            End If
            If KeyAscii = 42 And TextBox2.ReadOnly = False Then
                ' Searches CLIENTES, showing the trimmed surname and name together, for a customer
                ' to put in the field.
                Call Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")
                ' A result of 0 means the search ended without a choice. Every customer-related
                ' field is then cleared and the tax choice is reset to RadioButton9, so no data
                ' from the previous customer remains.
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                    Label31.Text = ""
                    Label56.Text = ""
                    Label57.Text = ""
                    TextBox17.Text = ""
                    TextBox27.Tag = 0
                    TextBox27.Text = ""
                    Label54.Text = ""
                    GroupBox14.Tag = "0"
                    RadioButton10.Checked = False
                    RadioButton9.Checked = True
                Else
                    ' The chosen customer's internal code is kept in Tag and its visible number in
                    ' Text. The remaining fields are each loaded by their own Descripcion_Tabla
                    ' query on CODCLIENTE.
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    Label31.Text = "RUC: " & sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    Label56.Text = sentFuncion.Descripcion_Tabla("BARRIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)

                    ' The city code has to be stored in TextBox27.Tag before the next two lookups,
                    ' because they read it from there to fetch the city's number and description.
                    TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, Principal.EmpCodigo)
                    Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, Principal.EmpCodigo)

                    ' The flag comes back as text with NULL mapped to 0. Only the exact string "1"
                    ' selects RadioButton10; any other value selects RadioButton9.
                    GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)

                    If GroupBox14.Tag = "1" Then
                        RadioButton10.Checked = True
                        RadioButton9.Checked = False
                    Else
                        RadioButton10.Checked = False
                        RadioButton9.Checked = True
                    End If
                End If
                e.Handled = True
            End If
        End If

        ' This line catches the keys set to 0 above: keys rejected by the character filter, and
        ' "+" in the editable customer field.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox27_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If

            ' The tax zone search is offered even when the field is read-only, because this
            ' handler does not check ReadOnly.
            If KeyAscii = 42 Then
                Call Buscar_Tabla_Ultimo("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona Impositiva", "", "", "", "", "", "", "", "", "", "", "")
                ' Cancelling the search empties the zone fields instead of keeping the zone that
                ' was there before.
                If Campo_clave_tablas = 0 Then
                    TextBox27.Tag = 0
                    TextBox27.Text = ""
                    Label54.Text = ""
                Else
                    TextBox27.Tag = Campo_clave_tablas
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, Principal.EmpCodigo)
                    Label54.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCIUDAD)", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, Principal.EmpCodigo)
                End If
                e.Handled = True
            End If

        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox31_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
            ' Searches COBRADOR by description. The choice fills TextBox31 and Label90, and
            ' cancelling clears them.
            If KeyAscii = 42 Then
                Call Buscar_Tabla_Ultimo("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox31.Tag = 0
                    TextBox31.Text = ""
                    Label90.Text = ""
                Else
                    TextBox31.Tag = Campo_clave_tablas
                    TextBox31.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Campo_clave_tablas, Principal.EmpCodigo)
                    Label90.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", Campo_clave_tablas, Principal.EmpCodigo)
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' This handler does not filter keys against Principal.StringCadena, so any character can be
    ''' typed here.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike the customer search, cancelling here keeps the current document type. The
            ' field is only overwritten when a record was chosen, using the number and description
            ' that the search returns directly.
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Once the text is 7 characters long, every key except Backspace (8) is discarded, which
        ' limits typing to 7 characters. Enter is also marked handled at that length, but the
        ' focus move below still runs.
        If KeyAscii <> 8 Then If TextBox4.Text.Length = 7 Then e.Handled = True
        If KeyAscii = 13 Then
            RadioButton5.Checked = True
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Builds a dd/mm/yyyy style mask while the user types. When a digit arrives and the text
        ' is 2 or 5 characters long, "/" is appended first. For example, typing 01032024 gives
        ' "01" and then "01/0" on the third digit, and so on up to "01/03/2024".
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        If KeyAscii = 13 Then TextBox30.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The currency search is skipped while the field is read-only. Cancelling it keeps the
        ' current currency.
        If KeyAscii = 42 And TextBox6.ReadOnly = False Then
            Call Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Enter moves focus on to TextBox4.
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TxtMoneda1 leads to TxtMoneda2, and TxtMoneda2 leads on to the customer field TextBox2.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' The product search only opens while cmdGrabar is enabled. "*" is swallowed in either
        ' case.
        If KeyAscii = 42 And TextBox9.ReadOnly = False Then
            If cmdGrabar.Enabled = True Then BuscarProductos()
            e.Handled = True
        End If

        If KeyAscii = 13 And TextBox9.ReadOnly = False Then
            ' Pressing Enter on an empty product code ends item entry and asks how the sale should
            ' be closed.
            If TextBox9.Text.Trim = "" Then
                ' Answering Yes saves the sale as cash by calling Button2_Click directly with no
                ' sender or arguments, then moves focus to cmdGrabar and selects RadioButton1.
                If MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                    Button2_Click(Nothing, Nothing)
                    cmdGrabar.Focus()
                    RadioButton1.Checked = True
                Else
                    ' Answering No switches the sale to credit: RadioButton2 is selected, cuotas()
                    ' runs and Button2 is hidden. The one exception is a customer whose surname
                    ' label reads exactly "CLIENTE GENERAL"; that customer is refused credit and
                    ' nothing changes.
                    If Label19.Text = "CLIENTE GENERAL" Then
                        Mensaje("El CLIENTE GENERAL, no puede comprar a crédito")
                    Else
                        RadioButton2.Checked = True
                        cuotas()
                        NumericUpDown1.Focus()
                        Button2.Visible = False
                    End If
                End If
            Else
                ' etiquetaPesable is reset on every Enter with a code. It stays "0" unless the
                ' code is 13 characters long, in which case it holds the code's first two
                ' characters.
                etiquetaPesable = "0"
                ' A 13-character code starting with "20", such as 2012345678901, goes through
                ' CodigoBarra() before focus moves on. A code such as 7891234567890 only moves
                ' focus to TxtMoneda3.
                If TextBox9.Text.Length = 13 Then
                    etiquetaPesable = TextBox9.Text.Substring(0, 2)
                    If etiquetaPesable = "20" Then
                        CodigoBarra()
                        TxtMoneda3.Focus()
                    Else
                        TxtMoneda3.Focus()
                    End If
                Else
                    TxtMoneda3.Focus()
                End If
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow keys walk the entry column. From the product code, Up goes to TextBox18 and Down
    ''' goes to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox10 uses the same arrow moves as the product code, except that Up returns to TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' In TxtMoneda3, Up returns to the product code and Down goes to TxtMoneda4.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter on TxtMoneda4 finishes the line through txtFocus with the command "linea" and
        ' skips TxtMoneda5 and TxtMoneda6, so those two fields are only reached with the arrow
        ' keys.
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Within the last group, Enter moves from TxtMoneda5 to TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter on TxtMoneda6 sends the same "linea" command as Enter on TxtMoneda4.
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            ' Down from the last amount field wraps back to the product code, which closes the
            ' arrow-key loop.
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs after the customer field has passed validation. The number is uppercased before any
    ''' lookup, so the queries receive the uppercase text.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        TextBox2.Text = TextBox2.Text.ToUpper
        Label19.Text = ""
        If TextBox2.Text <> "" Then
            ' Turns the typed customer number into the internal code. A result of 0 means no such
            ' customer; only the warning is shown, Label19 stays blank and the other fields keep
            ' their old values.
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
            If TextBox2.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                ' Some fields are fetched by the typed NUMCLIENTE and others by the CODCLIENTE in
                ' Tag. Both keys point to the same customer once the lookup above has succeeded.
                tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                ' The driver code is stored in TextBox23.Tag now, and the driver's number and name
                ' are loaded into TextBox23 and Label41 further down.
                TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                Label31.Text = "RUC : " & sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                Label56.Text = sentFuncion.Descripcion_Tabla("BARRIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                ' As in the search path, the city code goes into Tag before the city number and
                ' description are read from it.
                TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, Principal.EmpCodigo)
                Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, Principal.EmpCodigo)

                ' The tax flag uses the same rule as the search: only "1" selects RadioButton10.
                GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                If GroupBox14.Tag = "1" Then
                    RadioButton10.Checked = True
                    RadioButton9.Checked = False
                Else
                    RadioButton10.Checked = False
                    RadioButton9.Checked = True
                End If

                ' The vendor fields are cleared first, so a customer with no vendor does not
                ' inherit the previous customer's vendor. When a vendor is found, the commission
                ' rate is loaded along with its number and name.
                TextBox7.Text = ""
                Label29.Text = ""
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                If TextBox7.Tag = 0 Then
                    Mensaje("Codigo de vendedor no existe...Verifique!!!")
                    TextBox7.Focus()
                Else
                    TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo)
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                End If

                TextBox20.Text = ""
                Label36.Text = ""
                ' A missing route only produces a warning and leaves the route fields empty.
                TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                If TextBox20.Tag = 0 Then
                    Mensaje("El Cliente no posee una Ruta de Distribucion registrada")
                Else
                    TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, Principal.EmpCodigo)
                    Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, Principal.EmpCodigo)
                End If

                ' A customer with no price list is sent back to the customer field. Unlike a
                ' missing vendor, which sends focus to TextBox7, this case makes the user pick
                ' another customer.
                TextBox21.Tag = listaprecio
                TextBox21.Text = ""
                Label39.Text = ""
                If TextBox21.Tag = 0 Then
                    Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                    TextBox2.Focus()
                Else
                    TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, Principal.EmpCodigo)
                    Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, Principal.EmpCodigo)
                End If

                TextBox23.Text = ""
                Label41.Text = ""
                ' The driver check uses the Tag loaded earlier. A missing driver only produces a
                ' warning.
                If TextBox23.Tag = 0 Then
                    Mensaje("El Cliente no posee un repartidor registrado...Verifique!!!")
                Else
                    TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, Principal.EmpCodigo)
                    Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, Principal.EmpCodigo)
                End If

                ' minimafecha is cleared before saldocliente() runs, so a date left over from an
                ' earlier customer cannot trigger the overdue check below.
                minimafecha = ""
                Call saldocliente()

                If TextBox13.Text = 1 Then ''''si es a crédito, verifica si el cliente tiene facturas vencidas
                    If minimafecha <> "" Then
                        ' Counts the days from minimafecha to the document date in TextBox5. For
                        ' example, from 01/03 to 15/04 gives 45 days.
                        Dim diferenciaDias As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                        ' The check only warns and does not stop the sale. Using the example above
                        ' with VencimientoFactura at 30, 45 > 30 shows the message, while 30 days
                        ' or fewer would not.
                        If diferenciaDias > VencimientoFactura Then
                            Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                        End If
                    End If
                End If
            End If
        Else
            ' Leaving the customer field empty is not accepted: a message is shown and focus
            ' returns to the field.
            Mensaje("Debe cargar un Cliente")
            TextBox2.Focus()
        End If
    End Sub

End Class
End Namespace
