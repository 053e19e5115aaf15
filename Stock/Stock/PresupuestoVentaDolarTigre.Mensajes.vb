' Prompts for a customer's RUC or, when the RUC is left blank, the customer's C.I., checks it and
' saves it through SentVentas.ActualizaRucCI for the customer whose code is held in TextBox2.Tag.
' It also builds two stock-shortage warnings in frmMensajeSiNo and leaves the user's typed reply
' in the sino variable for the caller to read. Option Compare Text makes string =, <> and Select
' Case case-insensitive, which affects how entered values are compared with stored ones and with
' the computed check digit. Users are reached only through InputBox and MsgBox, and most
' rejections move focus back to TextBox2.
Option Compare Text
Imports System.Drawing.Color
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms

Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

#Region "  Variables  "

#End Region

#Region "  Sentencias  "

    ''' <summary>
    ''' Reads the RUC with an InputBox prefilled from Me.ruc; a blank entry, including Cancel (which
    ''' returns an empty string), switches to the C.I. path, otherwise the RUC path runs. sino here
    ''' is the local declared below, distinct from the variable the stock-warning subs set.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        Dim RucIngresado, letras, Digito, cedu, sino As String
        ' Characters rejected anywhere in a RUC: punctuation, symbols, space, backspace, carriage
        ' return and Latin letters including accented ones and ñ. Digits and the hyphen are not in
        ' it, so an accepted RUC holds only those two kinds of character.
        Dim numericas As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & Chr(32)
        ' InStr(Digito, x) is non-zero only when the single character x is "-", which is how the
        ' loops below spot a hyphen.
        Digito = "-"
        RucIngresado = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", Me.ruc)
        RucIngresado = RucIngresado.Trim()
        Select Case RucIngresado.ToUpper
            Case ""
                Mensaje("El Ruc no fue actualizado")
                cedu = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", Me.cedula)
                Dim ci As String
                ' Stored C.I. of the customer; a result of "0" ends the function with no change,
                ' and so does re-entering the C.I. already stored.
                ci = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", (Val(Me.TextBox2.Tag)), Principal.EmpCodigo, True)
                If ci = "0" Then Exit Function
                If cedu = ci Then Exit Function
                ' A non-zero maximum CODCLIENTE means another customer already has this C.I.;
                ' single quotes are doubled before the value goes into the WHERE text. The user is
                ' then held in a prompt until typing S, and nothing is saved.
                If cedu.Trim() <> "" AndAlso sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE NUMCEDULA = '" & cedu.Replace("'", "''") & "' ") > 0 Then
                    Do
                        sino = InputBox("ESTA CEDULA YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ", "", "")
                        sino = sino.ToUpper.Trim()
                    Loop Until sino = "S"
                Else
                    Select Case sino
                        Case "S"
                        Case Else
                            ' A blank C.I. skips the length and digit checks but is still refused
                            ' later by the five-character minimum. The \A and \z anchors require
                            ' the whole trimmed value to be digits, so "4123456" passes while
                            ' "4.123.456" is rejected.
                            If cedu.Trim() <> "" Then
                                If cedu.Length > 20 Then
                                    MsgBox("La cantidad de digitos ingresados supera al limite")
                                    Me.TextBox2.Focus()
                                    Exit Function
                                End If
                                If Not System.Text.RegularExpressions.Regex.IsMatch(cedu.Trim(), "\A[0-9]+\z") Then
                                    MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                    Me.TextBox2.Focus()
                                    Exit Function
                                End If
                            End If
                            Dim xLong As Integer = cedu.Trim.Length
                            Dim actualiza As String
                            ' The digit check above already stops a sign such as "-12345".
                            ' This loop also rejects any hyphen.
                            For c As Integer = 0 To xLong - 1
                                Dim x As String = cedu.Substring(c, 1)
                                actualiza = cedu.Substring(c, 1)
                                If InStr(Digito, x, CompareMethod.Text) Then
                                    MsgBox("No debe ingresar guión(-)")
                                    Me.TextBox2.Focus()
                                    Exit Function
                                End If
                            Next
                            Dim actu As String
                            ' The reply is trimmed and uppercased: SI saves, NO reports no change,
                            ' and any other text or a blank reply traps the user in a loop that
                            ' ends only when SI is typed, without saving.
                            actu = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ??(SI/NO)")
                            actu = actu.ToUpper.Trim
                            If actu <> "" Then
                                If actu = "SI" Or actu = "NO" Then
                                    If actu = "SI" Then
                                        ' With the 20-character limit above, an accepted C.I. has
                                        ' 5 to 20 digits. It is passed with an empty RUC and flag
                                        ' 1, while the RUC path passes an empty C.I. and flag 0.
                                        If cedu.Trim.Length < 5 Then
                                            MsgBox("La cantidad de digitos ingresados es inferior al limite CI no Actualizado")
                                            Me.TextBox2.Focus()
                                        Else
                                            If SentVentas.ActualizaRucCI(Val(Me.TextBox2.Tag), "", cedu.Trim, 1, Principal.EmpCodigo) = True Then
                                                MsgBox("CI actualizado")
                                            Else
                                                MsgBox("CI no fue actualizado")
                                                Me.TextBox2.Focus()
                                            End If
                                        End If
                                    ElseIf actu = "NO" Then
                                        MsgBox("CI no fue actualizado")
                                        Me.TextBox2.Focus()
                                    End If
                                Else
                                    Do
                                        sino = InputBox("INGRESE SI PARA SALIR", "", "")
                                        sino = sino.ToUpper.Trim()
                                    Loop Until sino = "SI"
                                End If
                            Else
                                Do
                                    sino = InputBox("INGRESE SI PARA SALIR", "", "")
                                    sino = sino.ToUpper.Trim()
                                Loop Until sino = "SI"
                            End If
                    End Select
                End If
            Case Else
                Dim rr As String
                ' Stored RUC of the customer; when it is "0" the final Else is empty and nothing
                ' happens.
                rr = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", (Val(Me.TextBox2.Tag)), Principal.EmpCodigo, True)
                If rr <> "0" Then
                    ' Re-entering the stored RUC only revalidates it and saves nothing. A hyphen
                    ' must be present, and if something follows it, only the one character after
                    ' the last hyphen is compared with getDV of the part before it: for
                    ' "1234567-8", primero is "1234567", final is "8", and getDV("1234567") must
                    ' return "8".
                    If RucIngresado = rr Then
                        Dim primero, final, car As String
                        If RucIngresado.LastIndexOf("-") + 1 > 0 Then
                            primero = RucIngresado.Substring(0, RucIngresado.LastIndexOf("-"))
                            If RucIngresado.LastIndexOf("-") + 1 < Len(RucIngresado.Trim) Then
                                final = RucIngresado.Substring((RucIngresado.LastIndexOf("-") + 1), 1)
                                car = sentFuncion.getDV(primero)
                                If car <> final Then
                                    MsgBox("El digito verificador ingresado es incorrecto")
                                    Me.TextBox2.Focus()
                                    Exit Function
                                End If
                            End If
                        Else
                            MsgBox("El formato ingresado es incorrecto")
                            Me.TextBox2.Focus()
                            Exit Function
                        End If
                        ' The character scan runs after the check-digit test, and letras keeps the
                        ' last character once the loop ends.
                        Dim xLong As Integer = RucIngresado.Trim.Length
                        For c As Integer = 0 To xLong - 1
                            Dim x As String = RucIngresado.Substring(c, 1)
                            letras = RucIngresado.Substring(c, 1)
                            If InStr(numericas, x, CompareMethod.Text) Then
                                MsgBox("Sólo debe ingresar números y guión(-)")
                                Me.TextBox2.Focus()
                                Exit Function
                            End If
                        Next
                        ' For "1234567-" the hyphen is last, so the check-digit comparison above
                        ' was skipped because nothing follows it, and this message is shown
                        ' instead.
                        If InStr(Digito, letras, CompareMethod.Text) Then
                            MsgBox("Debe ingresar el digito verificador ")
                            Me.TextBox2.Focus()
                            Exit Function
                        End If
                    Else
                        ' A new RUC already held by another customer is refused: the user must
                        ' type S to leave and nothing is saved.
                        If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE RUC = '" & RucIngresado.Replace("'", "''") & "' ") > 0 Then
                            Do
                                RucIngresado = InputBox("ESTE RUC YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ", "", "")
                                RucIngresado = RucIngresado.ToUpper.Trim()
                            Loop Until RucIngresado = "S"
                        Else
                            Select Case cedu
                                Case "S"
                                Case Else
                                    ' Checks run in this order: at most 20 characters, a hyphen
                                    ' present, only digits and hyphens, a last character other
                                    ' than the hyphen, at least 7 characters, then the check
                                    ' digit. The first failure shows its message and nothing is
                                    ' saved.
                                    If RucIngresado.Length > 20 Then
                                        MsgBox("La cantidad de digitos ingresados supera al limite")
                                        Me.TextBox2.Focus()
                                    ElseIf RucIngresado.LastIndexOf("-") < 0 Then
                                        MsgBox("El formato ingresado es incorrecto")
                                        Me.TextBox2.Focus()
                                    Else
                                        Dim xLong As Integer = RucIngresado.Trim.Length
                                        For c As Integer = 0 To xLong - 1
                                            Dim x As String = RucIngresado.Substring(c, 1)
                                            letras = RucIngresado.Substring(c, 1)
                                            If InStr(numericas, x, CompareMethod.Text) Then
                                                MsgBox("Sólo debe ingresar números y guión(-)")
                                                Me.TextBox2.Focus()
                                                Exit Function
                                            End If
                                        Next
                                        If InStr(Digito, letras, CompareMethod.Text) Then
                                            MsgBox("Debe ingresar el digito verificador ")
                                            Me.TextBox2.Focus()
                                        Else
                                            If RucIngresado.Length < 7 Then
                                                MsgBox("La cantidad de digitos ingresados es inferior al limite")
                                                Me.TextBox2.Focus()
                                            Else
                                                If RucIngresado.LastIndexOf("-") + 1 > 0 Then
                                                    Dim primero, final, car As String
                                                    primero = RucIngresado.Substring(0, RucIngresado.LastIndexOf("-"))
                                                    If RucIngresado.LastIndexOf("-") + 1 < Len(RucIngresado.Trim) Then
                                                        ' Unlike the unchanged-RUC branch, final here is
                                                        ' everything after the last hyphen, so "1234567-89"
                                                        ' compares "89" with getDV("1234567").
                                                        final = RucIngresado.Substring(RucIngresado.LastIndexOf("-") + 1)
                                                        car = sentFuncion.getDV(primero)
                                                        If car <> final Then
                                                            MsgBox("El digito verificador ingresado es incorrecto")
                                                            Me.TextBox2.Focus()
                                                            Exit Function
                                                        End If
                                                    End If
                                                Else
                                                    MsgBox("El formato ingresado es incorrecto")
                                                    Me.TextBox2.Focus()
                                                    Exit Function
                                                End If
                                                ' Only an input that passed every check above
                                                ' reaches this save; the returned Boolean picks the
                                                ' message shown.
                                                If SentVentas.ActualizaRucCI(Val(Me.TextBox2.Tag), RucIngresado.Trim, "", 0, Principal.EmpCodigo) = True Then
                                                    MsgBox("Ruc actualizado")
                                                Else
                                                    MsgBox("El Ruc no fue actualizado")
                                                    Me.TextBox2.Focus()
                                                End If
                                            End If
                                        End If
                                    End If
                            End Select
                        End If
                    End If
                Else
                End If
        End Select
    End Function
    ''' <summary>
    ''' Warns that total stock does not cover the quantity typed in TxtMoneda3; the caller reads the
    ''' reply from sino after this returns. CType throws if that text is not a valid Decimal.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(CantStockTotal As Decimal)
        Dim Cantidad As Decimal = CType(Me.TxtMoneda3.Text, Decimal)
        Dim msg As New frmMensajeSiNo
        sino = ""
        msg.TextBox19.Focus()
        msg.Text = "ADVERTENCIA "
        msg.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        msg.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        msg.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        ' Both figures are rounded to 2 decimals with Math.Round's default banker's rounding; for
        ' a quantity of 10 and total stock 7.456 the dialog shows 7.46 available and 2.54 still
        ' needed.
        msg.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(Cantidad - CantStockTotal, 2) & ""
        msg.ShowDialog()
        ' The reply is read before Dispose, because a form shown with ShowDialog is not disposed
        ' on close and its controls must be read while it still exists.
        sino = msg.TextBox19.Text.Trim.ToUpper
        msg.Dispose()
    End Sub
    ''' <summary>
    ''' Warns that this branch lacks enough stock while other depots hold the rest, and leaves the
    ''' uppercased reply in sino like the sub above.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(CantStock As Decimal, CantStockTotal As Decimal)
        Dim msg As New frmMensajeSiNo
        sino = ""
        msg.TextBox19.Focus()
        msg.Text = "ADVERTENCIA "
        msg.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        msg.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        msg.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        ' The other-branch figure is total minus local stock: local 3 and total 10.5 show 3
        ' available here and 7.5 elsewhere.
        msg.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2) & ""
        msg.ShowDialog()
        sino = msg.TextBox19.Text.Trim.ToUpper
        msg.Dispose()
    End Sub

#End Region

End Class
End Namespace
