' Lets the user correct a customer's Ruc or cédula (C.I.) through input boxes, and shows a set of
' warning dialogs for the budget form. ActualizarRucCliente takes the customer code from
' TextBox2.Tag and compares the typed value with the one stored in CLIENTES for
' Principal.EmpCodigo. It rejects values that another customer already has or that are badly
' formed, and saves through SentVentas.ActualizaRucCI. Each warning routine fills a
' frmMensajeSiNo, shows it modally and copies the trimmed, upper-cased answer into the shared
' field sino, which callers read right after the call. Option Compare Text makes the string
' comparisons here case-insensitive.
Option Compare Text

Imports Funcion.Funcion
Imports SentVentas.Ventas

Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form

    Private Function ActualizarRucCliente() As Integer
        Dim rnc As String, alfabeto As String
        Dim xx As Integer, cc As String
        Dim res1, res2 As String
        ' Characters that make a new Ruc invalid. Digits and the hyphen are not in this list, so a
        ' Ruc made only of those passes the character scan below.
        alfabeto = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & " "
        ' The box is prefilled with the current ruc. Cancelling or clearing it yields an empty
        ' string, which sends control to the cédula branch instead.
        rnc = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)

        rnc = rnc.Trim

        Const guion As String = "-"
        Select Case rnc.ToUpper
            Case ""
                Mensaje("El Ruc no fue actualizado")
                Dim cedu As String = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                ' Reads the stored NUMCEDULA for this customer. A result of "0" ends the function
                ' with nothing changed.
                Dim cedante As String = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
                If cedante = "0" Then Exit Function
                ' An unchanged cédula ends the function silently, so the duplicate check below
                ' only sees new values.
                If cedu = cedante Then Exit Function
                ' A positive maximum CODCLIENTE means some customer row already holds this cédula.
                ' Apostrophes are doubled so the value stays inside the SQL string literal.
                If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE NUMCEDULA = '" & cedu.Replace("'", "''") & "' ") > 0 Then
                    ' The user must type S (any case) to leave; nothing is saved on this path.
                    Do
                        res2 = InputBox("ESTA CEDULA YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ")
                        res2 = res2.ToUpper.Trim
                    Loop Until res2 = "S"
                Else
                    If res2 <> "S" Then
                        If cedu.Trim <> "" Then
                            ' The length and numeric checks run only for non-blank input. A blank
                            ' cédula skips them and is later rejected by the minimum-length test
                            ' if the user answers SI.
                            If cedu.Length > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                TextBox2.Focus()
                                Exit Function
                            ElseIf IsNumeric(cedu) = False Then
                                MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                TextBox2.Focus()
                                Exit Function
                            End If
                        End If

                        ' Rejects the value if any character is a hyphen; the cédula is stored
                        ' without one.
                        Dim valor As Integer, n As Integer
                        valor = cedu.Trim.Length
                        For n = 0 To valor - 1
                            If InStr(guion, cedu.Substring(n, 1), CompareMethod.Text) Then
                                MsgBox("No debe ingresar guión(-)")
                                TextBox2.Focus()
                                Exit Function
                            End If
                        Next

                        ' Only SI saves. NO reports no change, and any other answer, including
                        ' empty, traps the user in a loop that ends only on SI, without saving.
                        cc = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ??(SI/NO)")
                        cc = cc.ToUpper.Trim
                        If cc <> "" Then
                            If cc = "SI" Or cc = "NO" Then
                                If cc = "SI" Then
                                    ' Fewer than 5 characters is refused, e.g. "1234".
                                    If cedu.Length < 5 Then
                                        MsgBox("La cantidad de digitos ingresados es inferior al limite CI no Actualizado")
                                        TextBox2.Focus()
                                    Else
                                        ' The cédula path passes an empty Ruc and 1 as the fourth
                                        ' argument; the Ruc path below passes the Ruc, an empty
                                        ' cédula and 0.
                                        If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", cedu.Trim, 1, Principal.EmpCodigo) Then
                                            MsgBox("CI actualizado")
                                        Else
                                            MsgBox("CI no fue actualizado")
                                            TextBox2.Focus()
                                        End If
                                    End If
                                ElseIf cc = "NO" Then
                                    MsgBox("CI no fue actualizado")
                                    TextBox2.Focus()
                                End If
                            Else
                                Dim rr As String
                                Do
                                    rr = InputBox("INGRESE SI PARA SALIR")
                                    rr = rr.ToUpper.Trim
                                Loop Until rr = "SI"
                            End If
                        ElseIf cc = "" Then
                            Dim rr As String
                            Do
                                rr = InputBox("INGRESE SI PARA SALIR")
                                rr = rr.ToUpper.Trim
                            Loop Until rr = "SI"
                        End If
                    End If
                End If
            Case Is <> ""
                Dim guionError As String
                ' Stored Ruc for the same customer. A "0" result ends the function.
                Dim rucd As String = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)

                If rucd = "0" Then Exit Function
                ' Re-entering the stored Ruc only re-checks its format and check digit; no save
                ' happens on this branch.
                If rnc = rucd Then
                    ' xx is the position just after the last hyphen, so 0 means no hyphen. For
                    ' "80012345-6", LastIndexOf gives 8, xx is 9, a1 is "80012345" and a2 is "6",
                    ' and getDV(a1) must return "6".
                    xx = rnc.LastIndexOf("-") + 1
                    Dim a1, a2, r1 As String
                    If xx > 0 Then
                        a1 = rnc.Substring(0, rnc.LastIndexOf("-"))
                        ' The digit comparison runs only when something follows the hyphen. Only
                        ' the first character after it is compared.
                        If xx < Len(rnc.Trim) Then
                            a2 = rnc.Substring(rnc.LastIndexOf("-") + 1, 1)
                            r1 = sentFuncion.getDV(a1)
                            If r1 <> a2 Then
                                MsgBox("El digito verificador ingresado es incorrecto")
                                TextBox2.Focus()
                                Exit Function
                            End If
                        End If
                    Else
                        MsgBox("El formato ingresado es incorrecto")
                        TextBox2.Focus()
                        Exit Function
                    End If
                    ' After this loop guionError holds only the last character, so the test below
                    ' fires when the Ruc ends with a hyphen.
                    Dim valor As Integer, n As Integer
                    valor = rnc.Trim.Length
                    For n = 0 To valor - 1
                        guionError = rnc.Substring(n, 1)
                    Next
                    If InStr(guion, guionError, CompareMethod.Text) Then
                        MsgBox("Debe ingresar el digito verificador ")
                        TextBox2.Focus()
                        Exit Function
                    Else
                    End If
                Else
                    ' Same duplicate test as for the cédula, against the RUC column.
                    If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE RUC = '" & rnc.Replace("'", "''") & "' ") > 0 Then
                        Do
                            res1 = InputBox("ESTE RUC YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ")
                            res1 = res1.ToUpper.Trim
                        Loop Until res1 = "S"
                    Else
                        If res1 <> "S" Then
                            ' A new Ruc is checked in this order: at most 20 characters, contains
                            ' a hyphen, no character from alfabeto, does not end in a hyphen, at
                            ' least 7 characters, check digit matches. Only then is it saved.
                            If rnc.Length > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                TextBox2.Focus()
                            ElseIf rnc.LastIndexOf("-") < 0 Then
                                MsgBox("El formato ingresado es incorrecto")
                                TextBox2.Focus()
                            Else
                                Dim valor As Integer, n As Integer, alfa As String

                                valor = rnc.Trim.Length
                                For n = 0 To valor - 1
                                    ' InStr returns a nonzero position when the character appears
                                    ' in alfabeto.
                                    If InStr(alfabeto, rnc.Substring(n, 1), CompareMethod.Text) Then
                                        MsgBox("Sólo debe ingresar números y guión(-)")
                                        TextBox2.Focus()
                                        Exit Function
                                    End If
                                    ' alfa ends up holding the last character, which the
                                    ' trailing-hyphen test uses.
                                    alfa = rnc.Substring(n, 1)
                                Next
                                If InStr(guion, alfa, CompareMethod.Text) <> 0 Then
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TextBox2.Focus()
                                Else
                                    ' "12345-6" (7 characters) passes; "1234-5" (6) is refused.
                                    If rnc.Length < 7 Then
                                        MsgBox("La cantidad de digitos ingresados es inferior al limite")
                                        TextBox2.Focus()
                                    Else
                                        Dim a1, a2, r1 As String
                                        xx = rnc.LastIndexOf("-") + 1
                                        If xx > 0 Then
                                            a1 = rnc.Substring(0, rnc.LastIndexOf("-"))
                                            If xx < Len(rnc.Trim) Then
                                                a2 = rnc.Substring(rnc.LastIndexOf("-") + 1, 1)
                                                r1 = sentFuncion.getDV(a1)
                                                If r1 <> a2 Then
                                                    MsgBox("El digito verificador ingresado es incorrecto")
                                                    TextBox2.Focus()
                                                    Exit Function
                                                End If
                                            End If
                                        Else
                                            MsgBox("El formato ingresado es incorrecto")
                                            TextBox2.Focus()
                                            Exit Function
                                        End If
                                        ' Fourth argument 0 with the Ruc filled and the cédula
                                        ' empty, the reverse of the cédula save.
                                        If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), rnc.Trim, "", 0, Principal.EmpCodigo) Then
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
        End Select
    End Function


    ''' <summary>
    ''' Warns that total stock cannot cover the quantity in TxtMoneda3. sino is cleared, then
    ''' replaced with the dialog's answer text, trimmed and upper-cased, for the caller to test.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        ' The implicit conversion of the text to Decimal raises an error if the box does not hold
        ' a number.
        Dim imp1 As Decimal = TxtMoneda3.Text

        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        frm.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        frm.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        ' Shortfall is quantity minus total stock, e.g. 10 requested with 4.5 in stock shows 5.5.
        frm.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(imp1 - CantStockTotal, 2) & ""
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper()
        frm.Dispose()


    End Sub
    ''' <summary>
    ''' Used when this branch lacks the quantity but other depots hold stock. The answer is returned
    ''' through sino as in the routine above.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        frm.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        frm.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        ' Stock outside this branch is total minus local, e.g. total 10 and local 3 shows 7.
        frm.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2) & ""
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Warns about the customer's rejected cheques; the caller reads sino after the dialog closes.
    ''' </summary>
    Private Sub mensajecheque()
        Dim frm As New frmMensajeSiNo
        frm.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "EL CLIENTE POSEE CHEQUES RECHAZADOS "
        frm.Label1.Text = "¿DESEA CONTINUAR? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Same dialog as mensajecheque, worded for cheques not yet deposited.
    ''' </summary>
    Private Sub mensajechequeND()
        Dim frm As New frmMensajeSiNo
        frm.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "EL CLIENTE POSEE CHEQUES NO DEPOSITADOS "
        frm.Label1.Text = "¿DESEA CONTINUAR? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Warns that the sale price is below product cost; the answer is left in sino.
    ''' </summary>
    Private Sub mensajecosto()
        Dim frm As New frmMensajeSiNo
        frm.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "

        frm.Label35.Text = "EL PRECIO DE VENTA ES MENOR AL COSTO DEL PRODUCTO "
        frm.Label1.Text = "¿DESEA CONTINUAR? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper()
        frm.Dispose()

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda6_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TxtMoneda17_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Prints the current budget through ImprimirPresupuesto.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ImprimirPresupuesto()

    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub

End Class
End Namespace
