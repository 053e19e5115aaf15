' Holds the client-ID and warning dialogs for the budget form. Two routines ask through InputBox
' for a client's RUC or C.I. They check its length, its characters and the check digit from
' sentFuncion.getDV, then save it with SentVentas.ActualizaRucCI, keyed by the client code in
' TextBox2.Tag. The frmMensajeSiNo helpers leave the user's trimmed, upper-cased answer in the
' shared field sino, which callers read after the call returns. The lost-budget panel checks
' PRESUPUESTOPERDIDO for the number in TextBox1 before letting a motive be recorded. Option
' Compare Text makes =, <> and Select Case on strings in this file ignore case.
Option Compare Text

Imports Funcion.Funcion
Imports SentVentas
Imports SentVentas.Ventas
Imports SentPresupuestoVenta

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks first whether to change the RUC and otherwise whether to change the C.I. After a
    ''' successful save it reloads both the ruc and cedula fields from CLIENTES. Every exit goes
    ''' through salir, and no return value is ever assigned, so callers see only its messages and
    ''' the refreshed fields.
    ''' </summary>
    Private Function ActualizarRucClienteayer()
        ' ar1 lists the characters a RUC may not contain: punctuation, space, backspace, carriage
        ' return, and plain and accented Latin letters. Digits and the dash are not in it, so they
        ' pass the scan below. Any character missing from the list is not caught by that scan
        ' either.
        Dim ar1 As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & " "
        Dim i As Integer
        Dim sino As String

        ' Any answer other than SI moves on to the C.I. question instead of leaving. This includes
        ' the empty string InputBox returns on Cancel.
        sino = InputBox("Realmente desea Modificar o Agregar Ruc Cliente ?? - SI/NO")
        sino = sino.ToUpper.Trim

        If sino = "SI" Then
            ' The stored ruc is offered as the default, so the user edits the current value.
            ' Cancel or an all-blank entry trims to "" and leaves without saving.
            Dim rucfinal As String = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
            rucfinal = rucfinal.Trim
            If rucfinal = "" Then
                GoTo salir
            Else

                ' The 20-character limit counts the dash and the check digit along with the base
                ' digits.
                If rucfinal.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")
                    TextBox2.Focus()
                    GoTo salir
                Else

                    ' LastIndexOf returns -1 when there is no dash, so an entry such as "80012345"
                    ' is refused before the character scan.
                    If rucfinal.LastIndexOf("-") < 0 Then
                        Mensaje("El formato ingresado es incorrecto")
                        TextBox2.Focus()
                        GoTo salir
                    End If

                    Dim max As Integer
                    Dim max4 As Integer

                    'primero que ingrese solo numeros

                    max = rucfinal.Trim.Length
                    ' Tests each character against ar1 and stops at the first banned one. For
                    ' example, "8001A345-6" is refused at the "A".
                    For max4 = 0 To max - 1
                        Dim maxi As String = rucfinal.Substring(max4, 1)
                        If InStr(ar1, maxi, CompareMethod.Text) <> 0 Then
                            Mensaje("Sólo debe ingresar números y guión(-)")
                            TextBox2.Focus()
                            GoTo salir
                        End If
                    Next

                    Dim rucparte1 As String
                    Dim rucparte2 As String
                    Dim rucparte3 As String

                    ' The base is everything before the last dash and the check digit is
                    ' everything after it. For "80012345-6", getDV("80012345") is compared
                    ' with "6". In "80012345-67" "67" is compared and rejected.
                    rucparte1 = rucfinal.Substring(0, rucfinal.LastIndexOf("-"))

                    ' This is true only when at least one character follows the last dash, so
                    ' "80012345-" is refused for lacking the check digit.
                    If rucfinal.LastIndexOf("-") + 1 < Len(rucfinal.Trim) Then
                        rucparte2 = rucfinal.Substring(rucfinal.LastIndexOf("-") + 1)

                        ' The computed check digit and the typed text after the dash are compared
                        ' as strings, so they must match exactly, including their length.
                        rucparte3 = sentFuncion.getDV(rucparte1)
                        If rucparte3 <> rucparte2 Then
                            Mensaje("El digito verificador ingresado es incorrecto")
                            TextBox2.Focus()
                            GoTo salir
                        End If
                    Else
                        Mensaje("Debe ingresar el digito verificador ")
                        TextBox2.Focus()
                        GoTo salir
                    End If

                    ' The RUC is saved with an empty C.I. and mode 0; the C.I. branch passes mode
                    ' 1 with the roles swapped. The client code comes from Val(TextBox2.Tag), so a
                    ' Tag without leading digits gives 0.
                    If Me.SentVentas.ActualizaRucCI(Val(TextBox2.Tag), rucfinal.Trim(), "", 0, EmpCodigo) Then
                        Mensaje("Ruc actualizado")
                    Else
                        Mensaje("El Ruc no fue actualizado")
                        TextBox2.Focus()
                        GoTo salir
                    End If
                End If
            End If
        Else
            ' Reached only when the RUC question was not answered SI.
            sino = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ?? - SI/NO")
            sino = sino.ToUpper.Trim

            If sino = "SI" Then
                Dim cedulafinal As String = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                ' A blank C.I. leaves without calling ActualizaRucCI.
                If cedulafinal.Trim = "" Then
                    GoTo salir
                Else
                    ' An accepted C.I. must be 5 to 20 characters long. The length is measured on
                    ' the untrimmed input, while the value saved below is trimmed.
                    If cedulafinal.Length > 20 Then
                        Mensaje("La cantidad de digitos ingresados supera al limite")
                        TextBox2.Focus()
                        GoTo salir
                    End If
                    If cedulafinal.Length < 5 Then
                        Mensaje("La cantidad de digitos ingresados es inferior al limite")
                        TextBox2.Focus()
                        GoTo salir
                    End If
                    ' IsNumeric judges the whole string as a number rather than checking it
                    ' character by character as the RUC scan does.
                    If IsNumeric(cedulafinal) = False Then
                        Mensaje("Nº de C.I. no válido, solo debe ingresar números")
                        TextBox2.Focus()
                        GoTo salir
                    End If
                End If
                If Me.SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", cedulafinal.Trim(), 1, EmpCodigo) Then
                    Mensaje("CI actualizado")
                Else
                    Mensaje("CI no fue actualizado")
                    TextBox2.Focus()
                    GoTo salir
                End If
            Else
                ' Neither change was wanted, so the routine leaves without reloading ruc or
                ' cedula.
                GoTo salir
            End If
        End If

        ' Re-reads both columns for the same client so the form's ruc and cedula fields match what
        ' was just stored.
        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)

        ' Both branches end at salir. The only difference is the warning and the focus given when
        ' the client has neither a RUC nor a C.I.
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TextBox2.Focus()
            GoTo salir
        Else
            GoTo salir
        End If

salir:

    End Function
    ''' <summary>
    ''' The RUC the user types decides the path: a blank entry goes to the C.I. flow, anything else
    ''' goes to the RUC flow. Both flows leave without change when the stored value is "0". The
    ''' declared Integer result is never assigned, so the function returns 0.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        Dim ar1 As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & " "

        Dim i As Integer

        Dim rucfinal As String = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        rucfinal = rucfinal.Trim
        Dim guion As String = "-"

        Select Case rucfinal.ToUpper
            Case ""
                ' The "not updated" message appears before the C.I. is asked for, because a blank
                ' RUC is treated as declining the RUC change.
                Mensaje("El Ruc no fue actualizado")

                Dim cedulafinal As String = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                Dim cedula2 As String

                ' The stored C.I. decides what happens next. "0" leaves at once, and an entry
                ' equal to it leaves without saving, since nothing would change.
                cedula2 = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)

                Dim sino, resp As String

                If cedula2 = "0" Then
                    GoTo salir
                Else
                    If cedulafinal = cedula2 Then
                        GoTo salir
                    Else

                        ' Maximo with a WHERE clause appended to the table name returns a value
                        ' above zero when some client already holds this C.I. Apostrophes are
                        ' doubled, so an entry containing ' is sent as ''.
                        If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE NUMCEDULA = '" & cedulafinal.Replace("'", "''") & "' ") > 0 Then

                            ' Repeats the prompt until S is typed, then falls through to salir
                            ' without saving. Other answers only go into sino.
                            Do
                                resp = InputBox("ESTA CEDULA YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ")
                                resp = resp.ToUpper.Trim
                                If resp = "S" Then
                                Else
                                    sino = resp
                                End If
                            Loop Until resp = "S"
                        Else
                            ' resp was never assigned on this path, so this test fails and
                            ' validation continues.
                            If resp = "S" Then
                            Else
                                ' A blank C.I. skips the length and numeric checks. It still
                                ' reaches the confirmation, where the 5-character minimum refuses
                                ' it.
                                If cedulafinal.Trim = "" Then
                                Else
                                    If cedulafinal.Length > 20 Then
                                        MsgBox("La cantidad de digitos ingresados supera al limite")
                                        TextBox2.Focus()
                                        GoTo salir
                                    End If
                                    If IsNumeric(cedulafinal) = False Then
                                        MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                        TextBox2.Focus()
                                        GoTo salir
                                    End If
                                End If
                                Dim max, max4 As Integer

                                max = cedulafinal.Trim.Length
                                ' Only the dash is searched for here, and the first one found ends
                                ' the routine.
                                For max4 = 0 To max - 1
                                    Dim maxi As String = cedulafinal.Substring(max4, 1)
                                    Dim maxis As String = cedulafinal.Substring(max4, 1)
                                    If InStr(guion, maxi, CompareMethod.Text) <> 0 Then
                                        MsgBox("No debe ingresar guión(-)")
                                        TextBox2.Focus()
                                        GoTo salir
                                    End If
                                Next
                                Dim sino1 As String

                                ' An empty answer traps the user in a prompt until SI is typed,
                                ' and then the routine leaves without saving. Any answer other
                                ' than SI or NO does the same below.
                                sino1 = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ??(SI/NO)")
                                sino1 = sino1.ToUpper.Trim
                                If sino1 = "" Then
                                    Dim resp2 As String
                                    Do
                                        resp2 = InputBox("INGRESE SI PARA SALIR")
                                        resp2 = resp2.ToUpper.Trim
                                    Loop Until resp2 = "SI"
                                Else
                                    If sino1 = "SI" Or sino1 = "NO" Then
                                        Select Case sino1
                                            Case "SI"
                                                ' The 5-character minimum is checked only after the
                                                ' user confirms with SI.
                                                If cedulafinal.Length < 5 Then
                                                    MsgBox("La cantidad de digitos ingresados es inferior al limite CI no Actualizado")
                                                    TextBox2.Focus()
                                                Else
                                                    If Me.SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", cedulafinal.Trim(), 1, EmpCodigo) Then
                                                        MsgBox("CI actualizado")
                                                    Else
                                                        MsgBox("CI no fue actualizado")
                                                        TextBox2.Focus()
                                                    End If
                                                End If
                                            Case "NO"
                                                MsgBox("CI no fue actualizado")
                                                TextBox2.Focus()
                                        End Select
                                    Else
                                        Dim resp1 As String
                                        Do
                                            resp1 = InputBox("INGRESE SI PARA SALIR")
                                            resp1 = resp1.ToUpper.Trim
                                        Loop Until resp1 = "SI"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            ' Is <> "" matches every non-empty RUC entry.
            Case Is <> ""
                Dim sino, resp As String
                ' Reads the client's stored RUC. A stored "0" ends the routine without touching
                ' anything.
                Dim rbd1 As String = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)

                If rbd1 = "0" Then
                    GoTo salir
                Else
                    ' An entry equal to the stored RUC is only re-checked and never saved. A
                    ' different entry goes to the duplicate check further down.
                    If rucfinal = rbd1 Then
                        Dim rucparte1 As String
                        Dim rucparte2 As String
                        Dim rucparte3 As String

                        ' LastIndexOf plus one is above zero exactly when the entry contains a
                        ' dash.
                        If rucfinal.LastIndexOf("-") + 1 > 0 Then
                            rucparte1 = rucfinal.Substring(0, rucfinal.LastIndexOf("-"))

                            ' When nothing follows the dash, the digit check is skipped here, and
                            ' the trailing-dash test below reports it instead.
                            If rucfinal.LastIndexOf("-") + 1 < Len(rucfinal.Trim) Then
                                ' Only one character after the dash is taken. For "80012345-67",
                                ' "6" is compared with getDV("80012345"), and the "7" is ignored.
                                rucparte2 = rucfinal.Substring(rucfinal.LastIndexOf("-") + 1, 1)

                                rucparte3 = sentFuncion.getDV(rucparte1)
                                If rucparte3 <> rucparte2 Then
                                    MsgBox("El digito verificador ingresado es incorrecto")
                                    TextBox2.Focus()
                                    GoTo salir
                                End If
                            End If
                        Else
                            MsgBox("El formato ingresado es incorrecto")
                            TextBox2.Focus()
                            GoTo salir
                        End If
                        Dim max, max4 As Integer
                        Dim maxi As String
                        max = rucfinal.Trim.Length
                        ' The loop only leaves maxi holding the last character. The test below
                        ' therefore fires when the entry ends in a dash, as in "80012345-".
                        For max4 = 0 To max - 1
                            maxi = rucfinal.Substring(max4, 1)
                        Next
                        If InStr(guion, maxi, CompareMethod.Text) <> 0 Then
                            MsgBox("Debe ingresar el digito verificador ")
                            TextBox2.Focus()
                        Else
                        End If
                    Else

                        ' A result above zero means some client already holds this RUC, and the
                        ' prompt below repeats until S is typed.
                        If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE RUC = '" & rucfinal.Replace("'", "''") & "' ") > 0 Then

                            Do
                                resp = InputBox("ESTE RUC YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ")
                                resp = resp.ToUpper.Trim
                                If resp = "S" Then
                                Else
                                    sino = resp
                                End If
                            Loop Until resp = "S"
                        Else
                            If resp = "S" Then
                            Else
                                ' A new RUC passes, in order: at most 20 characters, contains a
                                ' dash, allowed characters only, does not end in a dash, at least
                                ' 7 characters, correct check digit. Only then is it saved.
                                If rucfinal.Length > 20 Then
                                    MsgBox("La cantidad de digitos ingresados supera al limite")
                                    TextBox2.Focus()
                                Else
                                    If rucfinal.LastIndexOf("-") < 0 Then
                                        MsgBox("El formato ingresado es incorrecto")
                                        TextBox2.Focus()
                                    Else


                                        Dim max, max4 As Integer
                                        Dim maxis As String

                                        'primero que ingrese solo numeros
                                        max = rucfinal.Trim.Length
                                        ' maxis ends the loop holding the last character, which
                                        ' the trailing-dash test below uses.
                                        For max4 = 0 To max - 1
                                            Dim maxi As String = rucfinal.Substring(max4, 1)
                                            maxis = rucfinal.Substring(max4, 1)
                                            If InStr(ar1, maxi, CompareMethod.Text) <> 0 Then
                                                MsgBox("Sólo debe ingresar números y guión(-)")
                                                TextBox2.Focus()
                                                GoTo salir
                                            End If
                                        Next
                                        If InStr(guion, maxis, CompareMethod.Text) <> 0 Then
                                            MsgBox("Debe ingresar el digito verificador ")
                                            TextBox2.Focus()
                                        Else

                                            ' The 7-character minimum counts the dash. "12345-6"
                                            ' is exactly 7 characters and passes to the digit
                                            ' check.
                                            If rucfinal.Length < 7 Then
                                                MsgBox("La cantidad de digitos ingresados es inferior al limite")
                                                TextBox2.Focus()
                                            Else
                                                Dim rucparte1 As String
                                                Dim rucparte2 As String
                                                Dim rucparte3 As String

                                                If rucfinal.LastIndexOf("-") + 1 > 0 Then
                                                    rucparte1 = rucfinal.Substring(0, rucfinal.LastIndexOf("-"))

                                                    If rucfinal.LastIndexOf("-") + 1 < Len(rucfinal.Trim) Then
                                                        ' As at the earlier check, only the first character
                                                        ' after the dash is compared.
                                                        rucparte2 = rucfinal.Substring(rucfinal.LastIndexOf("-") + 1, 1)

                                                        rucparte3 = sentFuncion.getDV(rucparte1)
                                                        If rucparte3 <> rucparte2 Then
                                                            MsgBox("El digito verificador ingresado es incorrecto")
                                                            TextBox2.Focus()
                                                            GoTo salir
                                                        End If
                                                    End If
                                                Else
                                                    MsgBox("El formato ingresado es incorrecto")
                                                    TextBox2.Focus()
                                                    GoTo salir
                                                End If

                                                ' Saves in mode 0 with an empty C.I. Unlike
                                                ' ActualizarRucClienteayer, this routine does not
                                                ' reload ruc or cedula afterwards.
                                                If Me.SentVentas.ActualizaRucCI(Val(TextBox2.Tag), rucfinal.Trim(), "", 0, EmpCodigo) Then
                                                    MsgBox("Ruc actualizado")
                                                Else
                                                    MsgBox("El Ruc no fue actualizado")
                                                    TextBox2.Focus()
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

        End Select
salir:
    End Function
    ''' <summary>
    ''' Shows the total stock and the shortfall, each rounded to two decimals. With 10 requested and
    ''' 7.456 in stock, it shows 7.46 and 2.54. Text in TxtMoneda3 that CType cannot convert raises
    ''' an exception before the dialog opens.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        Dim cantidad As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim m As New frmMensajeSiNo()
        ' sino is cleared first, so closing the dialog without typing leaves it as "".
        sino = ""
        m.TextBox19.Focus()
        m.Text = "ADVERTENCIA "
        m.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        m.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        m.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        m.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(cantidad - CantStockTotal, 2) & ""
        m.ShowDialog()
        ' The answer is read after ShowDialog returns and before Dispose, and it is left in sino
        ' for the caller.
        sino = m.TextBox19.Text.Trim().ToUpper
        m.Dispose()
    End Sub

    ''' <summary>
    ''' The stock held outside this branch is the total minus the local stock. With 3 here and 8 in
    ''' total, the dialog shows 5.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        Dim m As New frmMensajeSiNo()
        sino = ""
        m.TextBox19.Focus()
        m.Text = "ADVERTENCIA "
        m.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        m.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        m.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        m.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2) & ""
        m.ShowDialog()
        sino = m.TextBox19.Text.Trim().ToUpper
        m.Dispose()
    End Sub

    ''' <summary>
    ''' Same sino pattern as the stock dialogs, here warning that the client has rejected cheques.
    ''' </summary>
    Private Sub mensajecheque()
        Dim m As New frmMensajeSiNo()
        m.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        m.TextBox19.Focus()
        m.Text = "ADVERTENCIA "
        m.Label35.Text = "EL CLIENTE POSEE CHEQUES RECHAZADOS "
        m.Label1.Text = "¿DESEA CONTINUAR? "
        m.ShowDialog()
        sino = m.TextBox19.Text.Trim().ToUpper
        m.Dispose()
    End Sub


    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    ''' <summary>
    ''' Same sino pattern, here warning that the client has undeposited cheques.
    ''' </summary>
    Private Sub mensajechequeND()
        Dim m As New frmMensajeSiNo()
        m.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        m.TextBox19.Focus()
        m.Text = "ADVERTENCIA "
        m.Label35.Text = "EL CLIENTE POSEE CHEQUES NO DEPOSITADOS "
        m.Label1.Text = "¿DESEA CONTINUAR? "
        m.ShowDialog()
        sino = m.TextBox19.Text.Trim().ToUpper
        m.Dispose()
    End Sub


    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub


    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click
    End Sub

    ''' <summary>
    ''' ExecuteScalar returns 1 when the budget is already marked lost, and that result is used as a
    ''' Boolean. Val makes non-numeric text in TextBox1 become 0. A lost budget gets a read-only
    ''' panel; otherwise the motive list is loaded through CargarComboboxSet.
    ''' </summary>
    Private Sub btnPresupuestoPerdido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPresupuestoPerdido.Click

        If sentFuncion.ExecuteScalar("SELECT CASE WHEN EXISTS ( SELECT 1 FROM PRESUPUESTOPERDIDO WHERE CODPRESUPUESTO =" & CLng(Val(TextBox1.Text)) & " ) THEN 1 ELSE 0 END AS EXISTE ") Then
            Button3.Enabled = False
            cbx_motivoPPerdido.Enabled = False
        Else
            Button3.Enabled = True
            cbx_motivoPPerdido.Enabled = True
            CargarComboboxSet()
        End If

        ' The panel is shown in both cases and brought to the front over the rest of the form.
        Panel1.Show()
        Panel1.BringToFront()
    End Sub

    ''' <summary>
    ''' Closes the panel without recording anything.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Panel1.Hide()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' An empty motive stops before any confirmation is shown.
        If cbx_motivoPPerdido.Text IsNot "" Then
            Dim msn As New frmMensaje
            msn.lblMensaje.Text = "Estas seguro de marcar el Presupuesto como Perdido?"
            msn.ShowDialog()
            If msn.DialogResult = DialogResult.Yes Then
                ' The dialog is disposed on both branches, after its DialogResult has been read.
                msn.Dispose()
                ' Passes the budget number, the user, the company and the selected motive's value.
                If sentPresupuestoVenta.insertarPresupuestoPerdido(TextBox1.Text, UsuCodigo, EmpCodigo, cbx_motivoPPerdido.SelectedValue) Then
                    Mensaje("Presupuesto registrado como perdido")
                    ' The panel closes only on success, so after an error the user can try again
                    ' without reopening it.
                    Panel1.Hide()
                Else
                    Mensaje("Error al registrar presupuesto perdido")
                End If
            Else
                msn.Dispose()
            End If
        Else
            Mensaje("Seleccione un motivo para marcar el presupuesto como perdido")
        End If

    End Sub
    ''' <summary>
    ''' Same sino pattern as the other warnings, here for a sale price below the product's cost.
    ''' </summary>
    Private Sub mensajecosto()
        Dim m As New frmMensajeSiNo()
        m.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        m.TextBox19.Focus()
        m.Text = "ADVERTENCIA "
        m.Label35.Text = "EL PRECIO DE VENTA ES MENOR AL COSTO DEL PRODUCTO "
        m.Label1.Text = "¿DESEA CONTINUAR? "
        m.ShowDialog()
        sino = m.TextBox19.Text.Trim().ToUpper
        m.Dispose()
    End Sub
End Class
End Namespace
