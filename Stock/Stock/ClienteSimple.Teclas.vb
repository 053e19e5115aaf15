' Keyboard handling and field validation for the ClienteSimple customer form. KeyPress handlers
' drop characters not found in StringCadena, move focus on Enter and open a table lookup on '*'.
' KeyDown handlers link the fields into Up/Down arrow chains. Validated handlers check typed codes
' against their tables, fill the matching description labels and report through Mensaje; several
' act only while cmdGrabar is enabled, so that button's state decides whether a check may change
' the form. Panel visibility decides which section button is drawn in bold, and CargarZona binds
' the zone combo with an extra blank choice.
Namespace Stock
Partial Public Class ClienteSimple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branch field of the Observations section: Enter switches to Panel4 and '*' opens a branch
    ''' lookup, copying the chosen key, number and description into the form.
    ''' </summary>
    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        ' The character is handled as a numeric code so that setting it to 0 can mark it as
        ' rejected; the check at the end of the method turns 0 into e.Handled.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' InStr returns 0 when the character is not in StringCadena, so any key outside that set
        ' is swallowed; Enter and '*' are acted on only when StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                ' Enter leaves KeyAscii unchanged, so the key is not marked handled here, unlike
                ' the Enter case in TextBox20_KeyPress.
                Case Is = 13
                    ' Hides every section panel except Panel4 and moves to TextBox20 on it; each
                    ' change fires Panel_VisibleChanged, which re-bolds the section buttons to
                    ' match.
                    Panel0.Visible = False
                    Panel1.Visible = False
                    Panel2.Visible = False
                    Panel3.Visible = False
                    Panel4.Visible = True
                    Me.TextBox20.Focus()

                ' Code 42 is the asterisk, which opens the lookup instead of being typed.
                Case 42

                    Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                    ' The code reads the shared Campo_* fields after the lookup call; a key of 0
                    ' is taken as no selection, and then the field keeps its previous Tag and
                    ' text.
                    If Not Campo_clave_tablas = 0 Then
                        ' Tag holds the internal key while Text shows the visible number;
                        ' TextBox21_Validated later checks the number against SUCURSAL.
                        TextBox21.Tag = Campo_clave_tablas
                        TextBox21.Text = Campo_numero_tablas
                        Label40.Text = Campo_descripcion_tablas

                    End If
                    ' Clearing the code stops the '*' from being inserted into the field, whether
                    ' or not a branch was chosen.
                    KeyAscii = 0
            End Select
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Last field of Panel4: Enter returns to Panel0 and puts focus on cmdGrabar, and the Enter key
    ''' itself is consumed.
    ''' </summary>
    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Is = 13
                    Panel0.Visible = True
                    Panel1.Visible = False
                    Panel2.Visible = False
                    Panel3.Visible = False
                    Panel4.Visible = False
                    Me.cmdGrabar.Focus()
                    ' Setting 0 marks Enter as handled, so the control does not process it after
                    ' focus has moved.
                    KeyAscii = 0

            End Select
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Account field: Enter moves on to TextBox16 and '*' opens an account lookup filtered on
    ''' ASENTABLE = 1 and the company.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Is = 13
                    TextBox16.Focus()

                Case 42
                    ' The sixth argument ends with "CODEMPRESA =" and no value, so Buscar_Tabla is
                    ' expected to append the company code to this condition itself.
                    Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TxtConta1.Tag = Campo_clave_tablas
                        ' TxtConta1 is filled through SetText, not Text, the same way
                        ' TxtConta1_Validated fills it.
                        TxtConta1.SetText(Campo_numero_tablas)
                        Label31.Text = Campo_descripcion_tablas
                    End If
                    KeyAscii = 0
            End Select
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda1, TxtMoneda2 and TxtMoneda3 form an Enter chain that ends at TxtConta1; Enter is
    ''' not marked handled in these three.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Is = 13
                    TxtMoneda2.Focus()
            End Select
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Is = 13
                    TxtMoneda3.Focus()
            End Select
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Is = 13
                    TxtConta1.Focus()
            End Select
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The KeyDown handlers below link fields into Up/Down chains. TextBox1, 2, 3, 19 and 6 run in
    ''' that order with Down from TextBox6 leaving to TextBox25, and Up from TextBox1 goes to
    ''' TextBox19, not to the end of a cycle.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox19.Focus()
                ' Handled tells the control that this handler has consumed the arrow key after
                ' changing focus.
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub


    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox19.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox25.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' TextBox4, TextBox5, Fecha1 and Fecha2 form a closed cycle of four: Down from Fecha2 returns
    ''' to TextBox4 and Up from TextBox4 goes to Fecha2.
    ''' </summary>
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' TextBox7, FlatComboBox1, TextBox22, 15, 12, 8, 9, 10, 11 and 17 form a closed cycle of ten,
    ''' so adding a field to it means updating both of its neighbours.
    ''' </summary>
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                ' Arrow keys on FlatComboBox1 move focus instead of stepping through zones,
                ' because its own KeyDown handler redirects Up and Down.
                Me.FlatComboBox1.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub FlatComboBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles FlatComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox22.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.FlatComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox15.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox15_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox22.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' TextBox8 sits after TextBox12 in the cycle, so its order in this list is not its order on
    ''' screen.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox11.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox17.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub Fecha2_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select

    End Sub


    Private Sub TextBox12_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' TxtMoneda1, 2, 3, TxtConta1, TextBox16, 21, 13, 14, 23 and 18 form one open chain: Down from
    ''' TextBox18 leaves to TextBox24 and Up from TxtMoneda1 wraps to TextBox18.
    ''' </summary>
    Private Sub TextBox13_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox21.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox14.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox14_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox23.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox23_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox18.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox23.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox24.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox21.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox13.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TxtConta1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first currency field jumps to TextBox18, the last field of the same chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Customer code field: checks the typed number against CLIENTES and, when the check leaves
    ''' cmdGrabar disabled, loads that customer into the form.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        ' win is never assigned in these handlers, so Mensaje receives Nothing for it, the same as
        ' the explicit Nothing passed elsewhere in this file.
        Dim win As WinPopup.WinPopup

        ' crear_validated_codigo receives cmdGrabar, the code box and the next box, and may enable
        ' or disable cmdGrabar; the line below depends on the button state it leaves.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", EmpCodigo), win)

        If cmdGrabar.Enabled = False Then
            ' Throwaway button and label are passed so the second lookup cannot change the real
            ' cmdGrabar or any label on the form; only its message and its effect on TextBox1 are
            ' kept.
            Dim btn As New Windows.Forms.Button
            Dim lbl As New Windows.Forms.Label

            Mensaje(funcion.validacion_codigo_tabla_dependiente(btn, TextBox1, lbl, _
                "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)", "NUMCLIENTE", EmpCodigo), Nothing)
            ' Val turns whatever the lookup left in TextBox1.Tag into a number, and non-numeric
            ' text becomes 0, before the customer is loaded by key.
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
    End Sub

    ''' <summary>
    ''' RUC field: while cmdGrabar is enabled it rejects a RUC held by another customer, text longer
    ''' than 20 characters, text with no hyphen or ending in a hyphen, and a wrong check digit; each
    ''' rejection clears the field and puts focus back on it.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Dim win As WinPopup.WinPopup

        If cmdGrabar.Enabled = True Then
            ' Blank or all-space input is accepted without any check.
            If TextBox5.Text.Trim = "" Then Exit Sub

            Dim StrDigitosCorrectos As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" + Chr(8) + vbCr + " "
            Dim strDigitosIncorrectos As String = "-"
            Dim Longitud As Integer
            Dim Caracter As String

            Dim numeroRuc As String
            Dim digitoVerificador As String
            Dim digitoVerificadorCalculado As String
            Dim i As Integer

            If TextBox5.Text.Length > 0 Then
                ' The filter excludes the customer being edited by its number, with single quotes
                ' doubled so a quote in TextBox1 stays inside the SQL literal; the call is
                ' expected to complete the condition with the RUC value.
                If (funcion.Validar_Tabla_cod_string("CODCLIENTE", "CLIENTES", "NUMCLIENTE <> '" + TextBox1.Text.Trim().Replace("'", "''") + "' AND RUC ", TextBox5.Text, EmpCodigo) = True) Then
                    Mensaje("Este RUC ya corresponde a otro Cliente... Verifique por favor", win)
                    TextBox5.Text = ""
                    TextBox5.Focus()
                    Exit Sub
                Else
                    If TextBox5.Text.Length > 20 Then
                        MsgBox("La cantidad de dígitos ingresados supera al límite")
                        TextBox5.Text = ""
                        TextBox5.Focus()
                    Else
                        ' LastIndexOf returns -1 when there is no hyphen, so a RUC without a
                        ' hyphen is refused before any split is tried.
                        If TextBox5.Text.LastIndexOf("-") < 0 Then
                            MsgBox("El formato ingresado es incorrecto")
                            TextBox5.Text = ""
                            TextBox5.Focus()
                        Else
                            Longitud = TextBox5.Text.Trim.Length
                            ' The loop keeps only the last value, leaving Caracter as the
                            ' character at position Longitud - 1, which is the final character
                            ' when the text has no leading spaces.
                            For i = 0 To Longitud - 1
                                Caracter = (TextBox5.Text.Substring(i, 1))
                            Next

                            ' Fires when that character is a hyphen, meaning the number was typed
                            ' with no check digit after it.
                            If InStr(strDigitosIncorrectos, Caracter) <> 0 Then
                                MsgBox("Debe ingresar el dígito verificador")
                                TextBox5.Text = ""
                                TextBox5.Focus()
                                Exit Sub
                            End If

                            ' Everything before the last hyphen is the base number: for
                            ' "80012345-6" the last hyphen is at index 8, so numeroRuc is
                            ' "80012345".
                            numeroRuc = TextBox5.Text.Substring(0, TextBox5.Text.LastIndexOf("-"))
                            ' The check runs only if something follows the hyphen: in "80012345-6"
                            ' index 8 + 1 = 9 is less than the length 10, so digitoVerificador is
                            ' "6".
                            If TextBox5.Text.LastIndexOf("-") + 1 < Len(TextBox5.Text.Trim) Then
                                ' Only one character after the hyphen is compared, so in "123-45"
                                ' the digit taken is "4".
                                digitoVerificador = (TextBox5.Text.Substring(TextBox5.Text.LastIndexOf("-") + 1, 1))

                                ' getDV computes the expected digit from the base number, and the
                                ' string comparison below requires an exact match.
                                digitoVerificadorCalculado = funcion.getDV(numeroRuc)

                                If digitoVerificadorCalculado <> digitoVerificador Then
                                    MsgBox("Dígito verificador incorrecto.")
                                    TextBox5.Text = ""
                                    TextBox5.Focus()
                                Else
                                End If
                            Else

                            End If
                        End If
                    End If
                End If
            Else

            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fecha1 and Fecha2 show the message their own control puts in its Mensaje property.
    ''' </summary>
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(Fecha1.Mensaje, win)
    End Sub

    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(Fecha2.Mensaje, win)
    End Sub

    ''' <summary>
    ''' Customer type code: validacion_codigo_tabla_dependiente checks TextBox19 against TIPOCLIENTE
    ''' for the company, using cmdGrabar and Label74 for its result and description, and returns the
    ''' text that Mensaje shows.
    ''' </summary>
    Private Sub TextBox19_Validated(sender As Object, e As EventArgs) Handles TextBox19.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label74, _
                       "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", EmpCodigo) _
               , win)
    End Sub

    ''' <summary>
    ''' Same pattern for the price list code against TIPOLISTA, with its description in Label24.
    ''' </summary>
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label24, _
                            "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo) _
            , win)

    End Sub

    ''' <summary>
    ''' Same pattern for the collector code against COBRADOR, with its description in Label14.
    ''' </summary>
    Private Sub TextBox13_Validated(sender As Object, e As EventArgs) Handles TextBox13.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox13, Label14, _
                                "CODCOBRADOR", "COBRADOR", "DESCOBRADOR", "NUMCOBRADOR", EmpCodigo) _
                , win)


    End Sub


    ''' <summary>
    ''' Same pattern for the salesperson code against VENDEDOR, with its description in Label21.
    ''' </summary>
    Private Sub TextBox14_Validated(sender As Object, e As EventArgs) Handles TextBox14.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label21, _
                    "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo) _
                , win)
    End Sub

    ''' <summary>
    ''' Same pattern for the driver code against CHOFERES, with its description in Label45.
    ''' </summary>
    Private Sub TextBox23_Validated(sender As Object, e As EventArgs) Handles TextBox23.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox23, Label45, _
                    "CODCHOFER", "CHOFERES", "DESCHOFER", "NUMCHOFER", EmpCodigo) _
                , win)

    End Sub
    ''' <summary>
    ''' Same pattern for the zone code against ZONA, with its description in Label43.
    ''' </summary>
    Private Sub TextBox22_Validated(sender As Object, e As EventArgs) Handles TextBox22.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox22, Label43, _
                            "CODZONA", "ZONA", "DESZONA", "NUMZONA", EmpCodigo) _
                        , win)

    End Sub
    ''' <summary>
    ''' Same pattern for the branch code against SUCURSAL with Label40, which also checks values
    ''' picked through the '*' lookup.
    ''' </summary>
    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        Dim win As WinPopup.WinPopup
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label40, _
                                    "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo) _
                                , win)
    End Sub

    Private Sub TxtConta1_Validated(sender As Object, e As EventArgs) Handles TxtConta1.Validated
        ' The key is looked up and stored in Tag even when cmdGrabar is disabled; only the reset
        ' and the description depend on the button state.
        TxtConta1.Tag = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo)
        If cmdGrabar.Enabled Then
            ' A Tag of 0 means no account in PLANCUENTAS has this number, so the field is reset
            ' and its label cleared.
            If TxtConta1.Tag = 0 Then
                TxtConta1.Reset = True
                Label31.Text = ""
                Mensaje("Código no existe", Nothing)
            Else
                ' A found account is written back through SetText, and its description is read by
                ' the key just stored in Tag.
                TxtConta1.SetText(TxtConta1.Cuenta)
                Label31.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each section panel is paired with one button, and the button of a visible panel is drawn in
    ''' bold; all six are refreshed on any panel's change, so the order in which panels are shown or
    ''' hidden does not matter.
    ''' </summary>
    Private Sub Panel_VisibleChanged(sender As Object, e As EventArgs) Handles Panel0.VisibleChanged, Panel1.VisibleChanged, Panel2.VisibleChanged,
        Panel3.VisibleChanged, Panel4.VisibleChanged, Panel5.VisibleChanged
        If Panel0.Visible = True Then
            ' A new Font object is built on every change rather than reused.
            cmdVistaPrevia.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        Else
            cmdVistaPrevia.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        End If

        If Panel1.Visible = True Then
            cmdIdentificacion.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        Else
            cmdIdentificacion.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        End If

        If Panel2.Visible = True Then
            cmdUbicacion.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        Else
            cmdUbicacion.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        End If

        If Panel3.Visible = True Then
            cmdVentas.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        Else
            cmdVentas.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        End If

        If Panel4.Visible = True Then
            cmdObservacion.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        Else
            cmdObservacion.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        End If

        If Panel5.Visible = True Then
            cmddatosctacte.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        Else
            cmddatosctacte.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Fills the zone combo from sentCliente.Zona and adds a blank row with CODIGO 0 that starts
    ''' selected, so no zone is chosen by default; dtZona must already exist on entry because its
    ''' row count is read first.
    ''' </summary>
    Private Sub CargarZona()

        If dtZona.Rows.Count > 0 Then
            ' These rows are cleared from the table object held before the reload, which may still
            ' be bound to FlatComboBox1; the next line replaces it with a new table.
            dtZona.Rows.Clear()
        End If

        dtZona = sentCliente.Zona(EmpCodigo)
        ' i is one past the current row count, so after the Add the new row sits at index i - 1:
        ' with 5 zones i is 6 and the blank row is index 5.
        Dim i As Integer = dtZona.Rows.Count + 1

        newrow1 = dtZona.NewRow
        dtZona.Rows.Add(newrow1)
        ' CODIGO 0 stands for no zone, the same value the lookups in this file use for no
        ' selection.
        dtZona.Rows(i - 1)("CODIGO") = 0
        dtZona.Rows(i - 1)("DESCRIPCION") = ""

        FlatComboBox1.DataSource = dtZona
        ' ValueMember and DisplayMember are set after DataSource, and the selection is set last so
        ' it refers to the bound items.
        FlatComboBox1.ValueMember = "CODIGO"
        FlatComboBox1.DisplayMember = "DESCRIPCION"
        ' Count - 1 selects the blank row added last, whatever number of zones was loaded.
        FlatComboBox1.SelectedIndex = FlatComboBox1.Items.Count - 1

    End Sub

End Class
End Namespace
