' Manages a client's RUC or C.I. through input boxes, checks the payment condition and the form of
' collection when those fields are left, shows stock, cheque and cost warnings, and reprints a
' saved sale. The client routines take the client code from TextBox2.Tag. They read through
' sentFuncion and write through sentVentas.ActualizaRucCI. Each warning dialog clears the shared
' sino field, shows frmMensajeSiNo modally, then stores the trimmed upper-case answer in sino for
' the caller to test. Option Compare Text makes string = and <> ignore case, and Option Strict Off
' lets Tag and Text values convert implicitly in comparisons and arithmetic.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Prompts for a RUC, prefilled from the ruc field. A blank answer switches to the C.I. flow;
    ''' anything else is checked as a RUC and written with ActualizaRucCI. Every rejection shows a
    ''' message, puts focus back on TextBox2 and leaves without writing.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        Dim rs As String
        Dim nro As String
        ' Despite its name, this lists the characters a RUC may not contain: punctuation, upper
        ' and lower case letters including accented ones, space, backspace and carriage return.
        ' Digits and the hyphen are absent, so only they pass.
        Dim Letras_Validas As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & " "
        Dim i As Integer
        Dim ns As String = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)

        ns = ns.Trim


        Dim cedulavalor As String
        Dim valores As String
        Dim leng As Integer
        Dim j As Integer
        ' Holds only the hyphen, so InStr(dv, x) is non-zero when the single character x is "-".
        Dim dv As String = "-" 'busca el digito verificador"


        Select Case ns.ToUpper

            Case ""
                Mensaje("El Ruc no fue actualizado")
                cedulavalor = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                ' Reads the client's stored NUMCEDULA. A result of "0" ends the routine, and so
                ' does entering the same value again, so an unchanged C.I. is never written.
                valores = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                If valores = "0" Then
                    Exit Function
                Else
                    If cedulavalor = valores Then
                        Exit Function
                    End If
                End If
                ' Maximo over CODCLIENTE is above zero when some client already holds the entered
                ' C.I. The user can then only leave by typing S, and nothing is saved. Quotes are
                ' doubled so the value stays inside the SQL literal.
                If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE NUMCEDULA = '" & cedulavalor.Replace("'", "''") & "' ") > 0 Then
                    Do
                        rs = InputBox("ESTA CEDULA YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ", "") : rs = rs.ToUpper.Trim
                    Loop While rs <> "S"
                    Exit Function
                End If
                If rs = "S" Then
                    Exit Function
                End If

                ' A blank C.I. skips these checks and can only be refused later by the
                ' five-character minimum.
                If cedulavalor.Trim <> "" Then
                    If cedulavalor.Length > 20 Then
                        MsgBox("La cantidad de digitos ingresados supera al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If


                    ' IsNumeric accepts a leading sign such as "-123", which is why the hyphen
                    ' scan below is still needed.
                    If Not IsNumeric(cedulavalor) Then
                        MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If

                leng = cedulavalor.Trim.Length
                For i = 0 To leng - 1
                    nro = cedulavalor.Substring(i, 1)
                    rs = cedulavalor.Substring(i, 1)
                    If InStr(dv, nro, CompareMethod.Text) <> 0 Then
                        MsgBox("No debe ingresar guión(-)")
                        TextBox2.Focus()
                        Exit Function
                    End If
                Next

                ' The write needs an explicit SI. NO leaves with a message. Any other answer,
                ' empty included, traps the user in a prompt that only SI ends, and nothing is
                ' written afterwards.
                nro = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ??(SI/NO)", "", "")
                nro = nro.ToUpper.Trim
                If nro <> "" Then


                    If nro = "SI" Or nro = "NO" Then

                        If nro = "SI" Then
                            ' Five characters is the least accepted, so "1234" is refused while
                            ' "12345" is written.
                            If cedulavalor.Length < 5 Then
                                MsgBox("La cantidad de digitos ingresados es inferior al limite CI no Actualizado")
                                TextBox2.Focus()
                            Else

                                ' A C.I. is written with an empty RUC and flag 1, unlike the RUC
                                ' path, which passes flag 0.
                                If sentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", cedulavalor.Trim, 1, EmpCodigo) Then
                                    MsgBox("CI actualizado")
                                Else
                                    MsgBox("CI no fue actualizado")
                                    TextBox2.Focus()
                                End If
                            End If
                        Else
                            If nro = "NO" Then
                                MsgBox("CI no fue actualizado")
                                TextBox2.Focus()
                                Exit Function
                            End If
                        End If
                    Else
                        Do
                            rs = InputBox("INGRESE SI PARA SALIR", "") : rs = rs.ToUpper.Trim
                        Loop While rs <> "SI"
                    End If
                Else
                    If nro = "" Then
                        Do
                            rs = InputBox("INGRESE SI PARA SALIR", "") : rs = rs.ToUpper.Trim
                        Loop While rs <> "SI"
                    End If
                End If
            ' RUC path. When the entry equals the stored RUC, only its check digit is verified
            ' again and the routine ends without writing. Otherwise the duplicate, length,
            ' character and check-digit rules all run before the update.
            Case Is <> ""
                Dim ss As String
                ' A stored value of "0" ends the routine before any check.
                ss = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                If ss = "0" Then
                    Exit Function
                Else
                    If ns = ss Then
                        Dim num As String
                        Dim dvr As String
                        Dim dv1 As String
                        ' Example: for "80012345-6" LastIndexOf gives 8, num is "80012345" and "6"
                        ' is compared with getDV(num). For "80012345-" the index plus one equals
                        ' the length, so the comparison is skipped and the trailing-hyphen test
                        ' below reports the missing digit.
                        If ns.LastIndexOf("-") + 1 > 0 Then
                            num = ns.Substring(0, ns.LastIndexOf("-"))
                            If (ns.LastIndexOf("-") + 1) < Len(ns.Trim) Then
                                ' Only the single character after the hyphen is compared here,
                                ' whereas the new-RUC check further down compares everything after
                                ' it.
                                dvr = ns.Substring(ns.LastIndexOf("-") + 1, 1)
                                dv1 = sentFuncion.getDV(num)
                                If dv1 <> dvr Then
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

                        leng = ns.Trim.Length
                        ' The loop leaves valores holding the last character, so the test after it
                        ' fires when the entry ends in a hyphen.
                        For j = 0 To leng - 1
                            valores = ns.Substring(j, 1)
                        Next
                        If InStr(dv, valores, CompareMethod.Text) <> 0 Then
                            MsgBox("Debe ingresar el digito verificador ")
                            TextBox2.Focus()
                            Exit Function
                        End If

                        ' An unchanged RUC is never rewritten.
                        Exit Function

                    End If
                End If

                ' Any client whose RUC equals the entry blocks the update, and the user must type
                ' S to leave. The current client cannot be that match, because equal entries
                ' returned above.
                If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE RUC = '" & ns.Replace("'", "''") & "' ") > 0 Then
                    Do
                        valores = InputBox("ESTE RUC YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ", "", "") : valores = valores.ToUpper.Trim
                        rs = valores
                    Loop While valores <> "S"
                    Exit Function
                End If

                If rs <> "S" Then
                    ' Checks run in this order: at most 20 characters, a hyphen present, no
                    ' rejected characters, a last character other than the hyphen, at least 7
                    ' characters, then the check digit.
                    If ns.Length > 20 Then
                        MsgBox("La cantidad de digitos ingresados supera al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If

                    If ns.LastIndexOf("-") < 0 Then
                        MsgBox("El formato ingresado es incorrecto")
                        TextBox2.Focus()
                        Exit Function
                    End If

                    leng = ns.Trim.Length
                    For i = 0 To leng - 1
                        rs = ns.Substring(i, 1)
                        ' nro ends as the last character, which the hyphen test after the loop
                        ' relies on.
                        nro = ns.Substring(i, 1)
                        If InStr(Letras_Validas, rs, CompareMethod.Text) <> 0 Then
                            MsgBox("Sólo debe ingresar números y guión(-)")
                            TextBox2.Focus()
                            Exit Function
                        End If

                    Next
                    If InStr(dv, nro, CompareMethod.Text) <> 0 Then
                        MsgBox("Debe ingresar el digito verificador ")
                        TextBox2.Focus()
                        Exit Function
                    End If

                    ' Seven characters is the minimum, hyphen and digit included: "12345-6"
                    ' passes, "1234-5" does not.
                    If ns.Length < 7 Then
                        MsgBox("La cantidad de digitos ingresados es inferior al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If
                    'valido el ruc con el dig. verificador
                    Dim num2 As String
                    Dim dvr2 As String
                    Dim dv2 As String
                    If ns.LastIndexOf("-") + 1 > 0 Then
                        num2 = ns.Substring(0, ns.LastIndexOf("-"))

                        If (ns.LastIndexOf("-") + 1) < Len(ns.Trim) Then
                            ' The whole tail after the last hyphen is compared, so "80012345-67"
                            ' fails even when getDV returns "6".
                            dvr2 = ns.Substring(ns.LastIndexOf("-") + 1)
                            dv2 = sentFuncion.getDV(num2)
                            If dv2 <> dvr2 Then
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
                    ' A RUC is written with an empty C.I. and flag 0.
                    If sentVentas.ActualizaRucCI(Val(TextBox2.Tag), ns.Trim, "", 0, EmpCodigo) Then
                        MsgBox("Ruc actualizado")
                    Else
                        MsgBox("El Ruc no fue actualizado")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If
        End Select


    End Function
    ''' <summary>
    ''' Variant that applies the length, hyphen and check-digit rules to the raw entry before the
    ''' Select and reports through Mensaje. After a branch finishes, it reloads ruc and cedula from
    ''' CLIENTES and refuses a client left with neither.
    ''' </summary>
    Private Function ActualizarRucClienteANTES() As Integer
        Dim Letras_Validas As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & " "
        Dim i As Integer
        Dim ns As String = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        ns = ns.Trim

        ' Taken together, these early rules require 7 to 20 characters and a hyphen before the
        ' Select is reached.
        If ns.Length > 20 Then
            Mensaje("La cantidad de digitos ingresados supera al limite")

            TextBox2.Focus()
            Exit Function
        End If
        If ns.Length < 7 Then
            Mensaje("La cantidad de digitos ingresados es inferior al limite")

            TextBox2.Focus()
            Exit Function
        End If


        If ns.LastIndexOf("-") < 0 Then
            Mensaje("No ingreso el digito verificador")

            TextBox2.Focus()
            Exit Function
        End If
        'valido el ruc con el dig. verificador
        Dim num As String
        Dim dvr As String
        Dim dv1 As String
        num = ns.Substring(0, ns.LastIndexOf("-"))

        ' When something follows the last hyphen, its first character must equal getDV of the part
        ' before it. A trailing hyphen skips this comparison.
        If (ns.LastIndexOf("-") + 1) < Len(ns.Trim) Then
            dvr = ns.Substring(ns.LastIndexOf("-") + 1, 1)
            dv1 = sentFuncion.getDV(num)
            If dv1 <> dvr Then
                Mensaje("El digito verificador ingresado es incorrecto")

                TextBox2.Focus()
                Exit Function
            End If
        End If
        Dim cedulavalor As String
        Select Case ns.ToUpper

            Case ""
                Mensaje("El Ruc no fue actualizado")

                cedulavalor = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                If cedulavalor.Trim <> "" Then
                    If cedulavalor.Length > 20 Then
                        Mensaje("La cantidad de digitos ingresados supera al limite")

                        TextBox2.Focus()
                        Exit Function
                    End If


                    If Not IsNumeric(cedulavalor) Then
                        Mensaje("Nº de C.I. no válido, solo debe ingresar números")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If

                If sentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", cedulavalor.Trim, 1, EmpCodigo) Then
                    Mensaje("CI actualizado")
                Else
                    Mensaje("CI no fue actualizado")

                    TextBox2.Focus()
                    Exit Function
                End If

            Case Is <> ""


                If ns.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")

                    TextBox2.Focus()
                    Exit Function
                End If

                If ns.LastIndexOf("-") < 0 Then
                    Mensaje("El formato ingresado es incorrecto")

                    TextBox2.Focus()
                    Exit Function
                End If

                Dim leng As Integer
                leng = ns.Trim.Length
                ' Rejects the entry on the first character found in Letras_Validas.
                For i = 0 To leng - 1
                    Dim letra As String = ns.Substring(i, 1)
                    If InStr(Letras_Validas, letra, CompareMethod.Text) <> 0 Then
                        Mensaje("Sólo debe ingresar números y guión(-)")

                        TextBox2.Focus()
                        Exit Function
                    End If
                Next

                ' Written with flag 0 and an empty C.I. Unlike ActualizarRucCliente, there is no
                ' duplicate-RUC check before this call.
                If sentVentas.ActualizaRucCI(Val(TextBox2.Tag), ns.Trim, "", 0, EmpCodigo) Then
                    Mensaje("Ruc actualizado")
                Else
                    Mensaje("El Ruc no fue actualizado")

                    TextBox2.Focus()
                    Exit Function
                End If


        End Select
        ' Refreshes the ruc and cedula fields that both routines use as default text in their
        ' prompts. A client with both blank cannot be invoiced.
        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TextBox2.Focus()
            Exit Function
        End If


    End Function
    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus

    End Sub

    ''' <summary>
    ''' Warns that total stock falls short. CantNecesita comes from TxtMoneda3 by implicit
    ''' conversion, and text that cannot convert to Decimal raises an exception here. Example:
    ''' needing 10 with 7.456 in stock shows 7.46 available and 2.54 to acquire.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        Dim CantNecesita As Decimal
        CantNecesita = TxtMoneda3.Text
        Dim UC As New frmMensajeSiNo
        ' Cleared first so an answer from an earlier dialog cannot be mistaken for this one.
        sino = ""
        UC.TextBox19.Focus()
        UC.Text = "ADVERTENCIA "
        UC.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        UC.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2)
        UC.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        UC.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(CantNecesita - CantStockTotal, 2)
        UC.ShowDialog()
        ' The answer is read after ShowDialog returns and before Dispose, while the dialog still
        ' exists.
        sino = UC.TextBox19.Text.Trim.ToUpper
        UC.Dispose()
    End Sub
    ''' <summary>
    ''' Local stock is short but other branches hold more. With 3 here and 8 in total, it shows 3
    ''' available and 5 elsewhere.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        Dim UC As New frmMensajeSiNo
        sino = ""
        UC.TextBox19.Focus()
        UC.Text = "ADVERTENCIA "
        UC.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        UC.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2)
        UC.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        UC.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2)
        UC.ShowDialog()
        sino = UC.TextBox19.Text.Trim.ToUpper
        UC.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ImprimirComprobante()

    End Sub


    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. An empty or unknown condition keeps focus on the
    ''' field. A known one shows its description and must also fit the code in TextBox3.Tag.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If Me.cmdGrabar.Enabled Then
            If TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
                TextBox20.Focus()
                Exit Sub
            Else
                TextBox20.Text = TextBox20.Text.ToUpper
                Label40.Text = ""
                TextBox20.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", Me.TextBox20.Text, EmpCodigo, True)
                If TextBox20.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox20.Focus()
                Else


                    Label40.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox20.Text, EmpCodigo, True)

                    ' Accepted pairs are equal codes, or a TextBox3.Tag of 2 with a higher
                    ' condition code. So 1 with 1 passes, 1 with 2 fails, 2 with 5 passes, and 3
                    ' with 2 fails on the next test.
                    If TextBox3.Tag < TextBox20.Tag Then
                        If TextBox3.Tag <> 2 Then
                            Mensaje("Modalidad de pago no corresponde al comprobante!")
                            TextBox20.Focus()
                            Exit Sub
                        End If
                    End If
                    If TextBox3.Tag > TextBox20.Tag Then
                        Mensaje("Modalidad de pago no corresponde al comprobante!")
                        TextBox20.Focus()
                        Exit Sub
                    End If
                    ' Locks the field once a matching condition is accepted.
                    TextBox20.ReadOnly = True
                End If
            End If
        End If
    End Sub

    Private Sub TextBox30_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only in save mode, when cmdGrabar is enabled and its caption is "&amp;Grabar". The
    ''' column argument also carries a CAJA = 1 condition, but the description further down is read
    ''' without it.
    ''' </summary>
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated

        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                TextBox30.Text = TextBox30.Text.ToUpper
                Label41.Text = ""
                TextBox30.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", " CAJA = 1 AND NUMFORCOBRO", Me.TextBox30.Text, EmpCodigo, True)

                'SI ES CONTADO O SALIDAS POR OBSEQUIOS NO COMPROMETO EL MONTO
                If TextBox3.Tag = 16 Or TextBox3.Tag = 2 Or TextBox3.Tag = 44 Then

                Else
                    ' For any other TextBox3.Tag the code must exist, and a 0 from Validar_Tabla
                    ' keeps focus here.
                    If TextBox30.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox30.Focus()
                    Else
                        Label41.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", Me.TextBox30.Text, EmpCodigo, True)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox9.TextChanged

    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Warns about rejected cheques. mensajechequeND and mensajecosto follow the same steps with
    ''' different text, and each leaves the answer in sino.
    ''' </summary>
    Private Sub mensajecheque()
        Dim UC As New frmMensajeSiNo
        UC.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        UC.TextBox19.Focus()
        UC.Text = "ADVERTENCIA "
        UC.Label35.Text = "EL CLIENTE POSEE CHEQUES RECHAZADOS "
        UC.Label1.Text = "¿DESEA CONTINUAR? "
        UC.ShowDialog()
        sino = UC.TextBox19.Text.Trim.ToUpper
        UC.Dispose()
    End Sub
    ''' <summary>
    ''' Same dialog for cheques not yet deposited.
    ''' </summary>
    Private Sub mensajechequeND()
        Dim UC As New frmMensajeSiNo
        UC.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        UC.TextBox19.Focus()
        UC.Text = "ADVERTENCIA "
        UC.Label35.Text = "EL CLIENTE POSEE CHEQUES NO DEPOSITADOS "
        UC.Label1.Text = "¿DESEA CONTINUAR? "
        UC.ShowDialog()
        sino = UC.TextBox19.Text.Trim.ToUpper
        UC.Dispose()
    End Sub
    ''' <summary>
    ''' Same dialog when the sale price is below cost.
    ''' </summary>
    Private Sub mensajecosto()
        Dim UC As New frmMensajeSiNo
        UC.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        UC.TextBox19.Focus()
        UC.Text = "ADVERTENCIA "
        UC.Label35.Text = "EL PRECIO DE VENTA ES MENOR AL COSTO DEL PRODUCTO "
        UC.Label1.Text = "¿DESEA CONTINUAR? "
        UC.ShowDialog()
        sino = UC.TextBox19.Text.Trim.ToUpper
        UC.Dispose()
    End Sub

    ''' <summary>
    ''' Reprinting needs the ReimprimirFactura permission for the current user, company and system.
    ''' It also needs a saved sale number in TextBox1.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ModuloCodigo = "ReimprimirFactura"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado... Usted no puede reimprimir comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        ' An empty TextBox1 means the sale was never saved. Text whose Val is 0 is refused by the
        ' next test.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        If Val(TextBox1.Text) = 0 Then
            Mensaje("No se ha seleccionado una venta para imprimir")
            Exit Sub
        End If
        Dim impresio As Integer
        Dim ev As System.EventArgs
        ' CLng(Val(...)) turns the text into a number before it is joined into the SQL.
        impresio = sentFuncion.ExecuteScalar("select isnull(IMPRESO, 0) from VENTAS where CODVENTA = " & CLng(Val(TextBox1.Text)) & " ")

        ' Calls TextBox3's Validated handler directly, with ev still Nothing, before the
        ' confirmation and printing.
        TextBox3_Validated(Me, ev)

        ImprimirComprobante2()


    End Sub
    ''' <summary>
    ''' Asks for confirmation, looks up the printers for this voucher code, machine IP, company and
    ''' branch, and prints only when a first printer name is known.
    ''' </summary>
    Private Sub ImprimirComprobante2()
        Dim UC As New frmMensaje
        UC.lblMensaje.Text = "Desea imprimir este Comprobante"
        UC.ShowDialog()

        If UC.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""

            ' A discount above zero brings an extra confirmation before printing.
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            Try
                ' Errors while reading are swallowed. The loop keeps the last row's printer names,
                ' and when there are no rows nomImpresora and nomImpresora2 keep what they held
                ' before.
                dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina, EmpCodigo, SucCodigo)
                Try
                    While dr.Read
                        nomImpresora = dr("impresora")
                        nomImpresora2 = dr("impresora2")
                    End While
                Catch
                Finally
                    ' Closed in Finally so the reader is released even when reading a row fails.
                    dr.Close()
                End Try
            Catch : End Try

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                UC.Dispose()
                Exit Sub
            Else
                ' Company data is loaded first, then both printer names are passed to Impfactura2.
                traerDatosEmpresa()
                Impfactura2(nomImpresora, nomImpresora2)
            End If
        End If
        ' Disposes the dialog after printing or a No answer. The no-printer exit disposes it on
        ' its own.
        UC.Dispose()
    End Sub


End Class
End Namespace
