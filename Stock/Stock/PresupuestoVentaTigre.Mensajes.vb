' Lets the user correct a client's RUC or, if the RUC prompt is left blank, the identity card
' (C.I.) number, checks the entry and saves it through SentVentas.ActualizaRucCI for the client
' whose code is in TextBox2.Tag. The same partial class shows modal yes/no warnings built on
' frmMensajeSiNo: not enough stock, rejected or undeposited cheques, and a price below cost. Each
' warning resets the shared field sino, then stores the user's trimmed, upper-cased answer there
' for the caller to test. Option Compare Text makes every string comparison with = and <> in this
' file ignore case.
Option Compare Text

Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses the RUC prompt to pick a path: a non-empty RUC is checked against the stored RUC and
    ''' duplicates, while a blank one falls back to the C.I. prompt. Every exit, whether Return 0,
    ''' Exit Function or the end of the body, gives the Integer default 0. Callers therefore cannot
    ''' learn the outcome from the result, and only the message boxes report it.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        Dim Rta As String
        Dim Valor As String
        Dim CadenaSalir As String
        Dim CadenaCedula As String
        Dim LONGITUDCadenaCedula As Integer
        Dim i As Integer
        Dim Digito As String
        Dim CadenaRuc As String
        Dim LONGITUDCadenaRuc As Integer
        Dim DigitoRuc As String
        Const ValidaGuion As String = "-"
        Dim ValidaLetras As String
        Const Valida As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Microsoft.VisualBasic.ControlChars.Back & Microsoft.VisualBasic.ControlChars.Cr & " "
        Dim ii As Integer


        ' The prompt is pre-filled with the ruc field, and InputBox gives an empty string when the
        ' user cancels. Cancelling therefore also leads to the C.I. path below.
        CadenaRuc = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        CadenaRuc = CadenaRuc.Trim()
        If CadenaRuc.ToUpper = "" Then

            Call Mensaje("El Ruc no fue actualizado")

            CadenaCedula = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)

            ' Reads the client's stored NUMCEDULA by client code and company. When that lookup
            ' yields "0", the function stops without asking anything more.
            Valor = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
            If Valor = "0" Then
                Return 0
            End If
            ' An unchanged C.I. needs no update. Because of Option Compare Text, a value that
            ' differs only in letter case also counts as unchanged.
            If CadenaCedula = Valor Then
                Return 0
            End If


            ' Quotes are doubled so the C.I. can sit inside the SQL literal. A positive Maximo
            ' result means another client row already holds this C.I.
            If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE NUMCEDULA = '" & CadenaCedula.Replace("'", "''") & "' ") > 0 Then
                Do
                    ' The loop only ends when the user types S, and no update follows, so a
                    ' duplicate C.I. is never saved.
                    CadenaSalir = InputBox("ESTA CEDULA YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ", "", "")
                    CadenaSalir = CadenaSalir.ToUpper.Trim
                    If CadenaSalir = "S" Then Exit Do
                Loop While CadenaSalir <> "S"
            Else

                If CadenaSalir = "S" Then                                     'SALE SI ES VALIDACION PEDIDA POR EL USURIO, EN CASO RUC 2 NA
                Else
                    If CadenaCedula.Trim = "" Then
                    Else
                        ' Length is checked before content, so an over-long entry gets the limit
                        ' message even if it holds letters.
                        If CadenaCedula.Length > 20 Then
                            MsgBox("La cantidad de digitos ingresados supera al limite")
                            TextBox2.Focus()
                            Exit Function
                        End If
                        ' IsNumeric alone lets decimal and grouping separators through, so commas
                        ' and periods are rejected separately.
                        If IsNumeric(CadenaCedula) = False OrElse CadenaCedula.IndexOfAny(New Char() {","c, "."c}) >= 0 Then
                            MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                            TextBox2.Focus()
                            Exit Function
                        End If

                    End If
                    '********START VALIDO EL GUION EN LA CADENA DE CEDULA*********
                    'SI LA CEDULA TIENE GUIONES NECEIT QUITAR O LA CEDULA NO SE GRABA


                    LONGITUDCadenaCedula = CadenaCedula.Trim.Length
                    ' A leading minus sign can pass IsNumeric, for example "-1234567", so each
                    ' character is scanned again for a hyphen.
                    For i = 0 To LONGITUDCadenaCedula - 1
                        DigitoRuc = CadenaCedula.Substring(i, 1)
                        Digito = CadenaCedula.Substring(i, 1)
                        If InStr(ValidaGuion, DigitoRuc, CompareMethod.Text) Then
                            MsgBox("No debe ingresar guión(-)")
                            TextBox2.Focus()
                            Exit Function
                        End If
                    Next

                    '*********END VALIDO EL GUION EN LA CADENA DE CEDULA*********

                    Rta = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ??(SI/NO)", "", "")
                    ' Only SI saves and NO cancels with a message. A blank or any other answer
                    ' sends the user into a loop that exits when SI is typed, without saving.
                    Rta = Rta.ToUpper.Trim
                    If Not Rta = "" Then
                        If Rta = "SI" Or Rta = "NO" Then
                            If Rta = "SI" Then
                                ' An empty C.I. skips the numeric checks above but is stopped
                                ' here, since its length is 0.
                                If CadenaCedula.Length < 5 Then
                                    MsgBox("La cantidad de digitos ingresados es inferior al limite CI no Actualizado")
                                    TextBox2.Focus()
                                    Exit Function
                                End If
                                ' On the C.I. path, ActualizaRucCI gets an empty RUC, the trimmed
                                ' C.I. and 1. The RUC path passes the RUC, an empty C.I. and 0
                                ' instead.
                                If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", CadenaCedula.Trim, 1, Principal.EmpCodigo) = True Then
                                    MsgBox("CI actualizado")
                                Else
                                    MsgBox("CI no fue actualizado")

                                    TextBox2.Focus()
                                    Exit Function
                                End If
                            ElseIf Rta = "NO" Then
                                MsgBox("CI no fue actualizado")

                                TextBox2.Focus()
                                Exit Function
                            End If
                        Else
                            Do
                                CadenaSalir = InputBox("INGRESE SI PARA SALIR", "", "")
                                CadenaSalir = CadenaSalir.ToUpper.Trim
                                If CadenaSalir = "SI" Then Exit Do
                            Loop While CadenaSalir <> "SI"
                        End If
                    ElseIf Rta = "" Then
                        Do
                            CadenaSalir = InputBox("INGRESE SI PARA SALIR", "", "")
                            CadenaSalir = CadenaSalir.ToUpper.Trim
                            If CadenaSalir = "SI" Then Exit Do
                        Loop While CadenaSalir <> "SI"
                    End If
                End If 'SALE SI ES VALIDACION PEDIDA POR EL USURIO, EN CASO RUC 0 NA
            End If
        ElseIf Not CadenaRuc.ToUpper = "" Then

            Dim CadenaRucSalir As String
            Dim ValorRuc As String


            ' Reads the stored RUC the same way the C.I. lookup does, and a "0" result ends the
            ' function.
            ValorRuc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
            If ValorRuc = "0" Then
                Return 0
            End If
            ' If the entered RUC equals the stored one, it is only validated: this branch reaches
            ' no ActualizaRucCI call.
            If CadenaRuc = ValorRuc Then
                Dim CadenaRucGuardar As String
                Dim CadenaDigRucGuardar As String
                Dim DVRucFuncion As String

                If CadenaRuc.LastIndexOf("-") + 1 > 0 Then
                    CadenaRucGuardar = CadenaRuc.Substring(0, CadenaRuc.LastIndexOf("-"))

                    If CadenaRuc.LastIndexOf("-") + 1 < Len(CadenaRuc.Trim) Then
                        ' This branch compares just the first character after the last hyphen with
                        ' getDV of the part before it. The new-RUC branch compares the whole tail
                        ' instead.
                        CadenaDigRucGuardar = CadenaRuc.Substring(CadenaRuc.LastIndexOf("-") + 1, 1)
                        DVRucFuncion = sentFuncion.getDV(CadenaRucGuardar)

                        If Not DVRucFuncion = CadenaDigRucGuardar Then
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

                LONGITUDCadenaRuc = CadenaRuc.Trim.Length
                ' The loop only leaves DigitoRuc holding the last character. The following test
                ' therefore rejects a RUC that ends in a hyphen, such as "80012345-".
                For i = 0 To LONGITUDCadenaRuc - 1
                    DigitoRuc = CadenaRuc.Substring(i, 1)
                Next

                If InStr(ValidaGuion, DigitoRuc, CompareMethod.Text) Then
                    MsgBox("Debe ingresar el digito verificador ")
                    TextBox2.Focus()
                    Exit Function
                End If
            Else

                ' This is the same duplicate test as for the C.I., run against the RUC column. The
                ' loop again exits only on S and saves nothing.
                If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE RUC = '" & CadenaRuc.Replace("'", "''") & "' ") > 0 Then
                    Do
                        CadenaRucSalir = InputBox("ESTE RUC YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ", "", "")
                        CadenaRucSalir = CadenaRucSalir.ToUpper.Trim
                        If CadenaRucSalir <> "S" Then CadenaSalir = CadenaRucSalir
                    Loop While CadenaRucSalir <> "S"
                Else
                    If CadenaRucSalir = "S" Then                                     'SALE SI ES VALIDACION PEDIDA POR EL USURIO, EN CASO RUC 2 NA
                    Else
                        ' Checks run in this order: length over 20, then a missing hyphen, then
                        ' forbidden characters, then a trailing hyphen, then length under 7, then
                        ' the check digit.
                        If CadenaRuc.Length > 20 Then
                            MsgBox("La cantidad de digitos ingresados supera al limite")
                            TextBox2.Focus()
                            Exit Function
                        ElseIf CadenaRuc.LastIndexOf("-") < 0 Then
                            MsgBox("El formato ingresado es incorrecto")
                            TextBox2.Focus()
                            Exit Function
                        End If

                        'Datos ingresados en el sistema
                        'Bucle para recorrer la longitud de la cadena

                        LONGITUDCadenaRuc = CadenaRuc.Trim.Length
                        ' Rejects any character found in Valida. Digits and the hyphen do not
                        ' appear in Valida, so they pass.
                        For i = 0 To LONGITUDCadenaRuc - 1

                            DigitoRuc = CadenaRuc.Substring(i, 1)
                            ' After the loop, ValidaLetras holds the last character, which the
                            ' next check uses to detect a RUC ending in a hyphen.
                            ValidaLetras = CadenaRuc.Substring(i, 1)
                            If InStr(Valida, DigitoRuc, CompareMethod.Text) Then
                                MsgBox("Sólo debe ingresar números y guión(-)")
                                TextBox2.Focus()
                                Exit Function
                            End If
                        Next
                        ' Obtener digito verificador ingresado para la persona
                        If InStr(ValidaGuion, ValidaLetras, CompareMethod.Text) Then
                            MsgBox("Debe ingresar el digito verificador ")
                            TextBox2.Focus()
                            Exit Function
                        End If

                        '********START VALIDO EL GUION EN LA CADENA DE RUC*********

                        If CadenaRuc.Length < 7 Then
                            MsgBox("La cantidad de digitos ingresados es inferior al limite")
                            TextBox2.Focus()
                            Exit Function
                        ElseIf CadenaRuc.LastIndexOf("-") + 1 > 0 Then
                            Dim CadenaRucGuardar As String
                            Dim CadenaDigRucGuardar As String
                            Dim DVRucFuncion As String
                            CadenaRucGuardar = CadenaRuc.Substring(0, CadenaRuc.LastIndexOf("-"))

                            If CadenaRuc.LastIndexOf("-") + 1 < Len(CadenaRuc.Trim) Then
                                ' Everything after the last hyphen is compared with getDV of the
                                ' part before it. For "80012345-6", the base is "80012345" and the
                                ' entered digit is "6".
                                CadenaDigRucGuardar = CadenaRuc.Substring(CadenaRuc.LastIndexOf("-") + 1)
                                DVRucFuncion = sentFuncion.getDV(CadenaRucGuardar)
                                If Not DVRucFuncion = CadenaDigRucGuardar Then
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

                        '*********END VALIDO EL GUION EN LA CADENA DE RUC*********
                        If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), CadenaRuc.Trim, "", 0, Principal.EmpCodigo) = True Then
                            ' Reached only after every check passes and ActualizaRucCI returns
                            ' True.
                            MsgBox("Ruc actualizado")
                        Else
                            MsgBox("El Ruc no fue actualizado")

                            TextBox2.Focus()
                            Exit Function
                        End If
                    End If   'SALE SI ES VALIDACION PEDIDA POR EL USURIO, EN CASO RUC 1 NA
                End If 'SALE SI ES VALIDACION PEDIDA POR EL USURIO, EN CASO RUC 0 NA
            End If
        End If
    End Function

    ''' <summary>
    ''' Takes the requested quantity from TxtMoneda3 and shows the shortfall against total stock.
    ''' For example, 10 requested with 7.456 in stock shows 7.46 available and 2.54 needed. The
    ''' answer is left in sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        Dim CantCantidad As Decimal = CType(TxtMoneda3.Text, Decimal)
        '*****************************************
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        frm.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        frm.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        frm.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(CantCantidad - CantStockTotal, 2) & ""
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Used when the total stock covers the request but this branch's stock does not. The other
    ''' branches' share is total minus local: 3 here out of 10 in total shows 7 elsewhere.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        '*****************************************
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        frm.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        frm.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        frm.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2) & ""
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()

    End Sub


    Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the same modal dialog pattern in orange, and the caller decides whether to go on from
    ''' sino after the dialog closes.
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
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Works the same as mensajecheque, but warns about undeposited cheques instead of rejected
    ''' ones.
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
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Works the same as mensajecheque, with the warning that the sale price is below product cost.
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
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

End Class
End Namespace
