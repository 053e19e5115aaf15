' Confirmation dialogs, the lost-budget panel and client RUC/C.I. editing for the dollar net sales
' budget form. Each confirmation helper shows a modal frmMensajeSiNo or frmMensajeImprimeDesc and
' stores the trimmed, uppercased TextBox19 text in the shared field sino (or sinodesc), so callers
' read that field after the helper returns. The lost-budget flow runs in order:
' btnPresupuestoPerdido shows Panel1 and enables Button3 only when no PRESUPUESTOPERDIDO row
' exists, then Button3 confirms and inserts. The two RUC/C.I. functions gather input through
' InputBox, validate it, save it through SentVentas.ActualizaRucCI keyed by the client code in
' TextBox2.Tag, and return focus to TextBox2 on failure. Option Compare Text makes the file's
' plain string comparisons case-insensitive.
Option Compare Text
Imports System.Decimal
Imports Funcion
Imports SentPresupuestoVenta
Imports SentVentas
Imports SentClientes
Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the answer from confirmarImpresiondescuento; it is cleared before the dialog opens and
    ''' replaced with the dialog's uppercased text once the dialog closes.
    ''' </summary>
    Dim sinodesc As String

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label


    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub


    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Reads the typed answer after ShowDialog returns but before Dispose, so the caller gets it
    ''' through sinodesc.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim pasar As New frmMensajeImprimeDesc
        sinodesc = ""
        pasar.TextBox19.Focus()
        pasar.ShowDialog()
        sinodesc = pasar.TextBox19.Text.Trim.ToUpper
        pasar.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the reply in sino; a caller can test it against the expected affirmative text to
    ''' decide whether to budget an item without enough stock.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim pasar As New frmMensajeSiNo
        sino = ""


        pasar.TextBox19.Focus()
        pasar.Text = "ADVERTENCIA "
        pasar.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        pasar.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        pasar.ShowDialog()
        sino = pasar.TextBox19.Text.Trim.ToUpper
        pasar.Dispose()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' The query returns 1 or 0, and VB treats the nonzero result as True. Val turns the budget
    ''' number in TextBox1 into a number, so text such as "12abc" is read as 12 and non-numeric text
    ''' is read as 0. A budget that is already recorded as lost opens the panel read-only, which
    ''' blocks a second insert. The combo is loaded only when it can be edited.
    ''' </summary>
    Private Sub btnPresupuestoPerdido_Click(sender As Object, e As EventArgs) Handles btnPresupuestoPerdido.Click
        If sentFuncion.ExecuteScalar("SELECT CASE WHEN EXISTS ( SELECT 1 FROM PRESUPUESTOPERDIDO WHERE CODPRESUPUESTO =" & Val(TextBox1.Text) & " ) THEN 1 ELSE 0 END AS EXISTE ") Then
            Button3.Enabled = False
            cbx_motivoPPerdido.Enabled = False
        Else
            Button3.Enabled = True
            cbx_motivoPPerdido.Enabled = True
            CargarComboboxSet()
        End If
        Panel1.Show()
        Panel1.BringToFront()
    End Sub

    ''' <summary>
    ''' Needs a motive in the combo and a Yes from frmMensaje before anything is written. The insert
    ''' uses the budget number, the current user and company, and the SelectedValue of the motive,
    ''' not its display text.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Not cbx_motivoPPerdido.Text Is "" Then
            Dim pasar As New frmMensaje
            pasar.lblMensaje.Text = "Estas seguro de marcar el Presupuesto como Perdido?"
            pasar.ShowDialog()
            If pasar.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                If sentPresupuestoVenta.insertarPresupuestoPerdido(TextBox1.Text, Principal.UsuCodigo, Principal.EmpCodigo, cbx_motivoPPerdido.SelectedValue) Then
                    Mensaje("Presupuesto registrado como perdido")
                    ' The panel closes only after a successful insert, so a failed insert leaves
                    ' it open for another try.
                    Panel1.Hide()
                Else
                    Mensaje("Error al registrar presupuesto perdido")
                End If
            End If
            ' The dialog is disposed whatever the user answered.
            pasar.Dispose()
        Else
            Mensaje("Seleccione un motivo para marcar el presupuesto como perdido")
        End If
    End Sub

    ''' <summary>
    ''' Closes the lost-budget panel without saving anything.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Panel1.Hide()
    End Sub

    ''' <summary>
    ''' Stores the reply in sino. The caller reads it to choose between printing directly and the
    ''' normal print path.
    ''' </summary>
    Private Sub confirmarImpresionDirecta()
        Dim pasar As New frmMensajeSiNo
        sino = ""


        pasar.TextBox19.Focus()
        pasar.Text = "CONFIRMACION "
        pasar.Label35.Text = "IMPRESION DIRECTA "
        pasar.Label1.Text = "DESEA IMPRIMIR DIRECTAMENTE? "
        pasar.ShowDialog()
        sino = pasar.TextBox19.Text.Trim.ToUpper
        pasar.Dispose()
    End Sub

    ''' <summary>
    ''' Forces the currency to the code "DL", resolves its internal code into TextBox6.Tag and its
    ''' description into Label21, and copies the code to codmoneda before the decimal and
    ''' exchange-rate helpers run. If any step throws, the currency fields are blanked and the Tag
    ''' is set to 0.
    ''' </summary>
    Private Sub MonedaPredeterminadaDolares()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo, True)
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object and yields Nothing on every path. The
    ''' first prompt chooses the path: an answer of SI edits the RUC, and any other answer moves on
    ''' to an offer to edit the C.I.
    ''' </summary>
    Private Function ActualizarRucClienteayer()
        Dim strCaracteres As String
        Dim strCaracteresDigito As String

        Dim intIndice As Integer

        ' A blocklist: the input is rejected if any of its characters appears here. Digits and the
        ' hyphen are not listed, so they pass. Backspace, carriage return and space are appended
        ' at the end of the list.
        strCaracteres = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Chr(8) & Chr(13) & " "
        Dim cereo As String
        cereo = InputBox("Realmente desea Modificar o Agregar Ruc Cliente ?? - SI/NO").ToUpper.Trim
        If (cereo = "SI") Then

            Dim str_obtenido As String
            str_obtenido = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
            str_obtenido = str_obtenido.Trim

            If str_obtenido <> "" Then
                ' The length limit is checked before the format, so a 25-character value without a
                ' hyphen gets the length message.
                If str_obtenido.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")
                    TextBox2.Focus()
                    Exit Function
                End If

                ' A RUC must contain at least one hyphen; the check digit is taken from after the
                ' last one.
                If str_obtenido.LastIndexOf("-") < 0 Then
                    Mensaje("El formato ingresado es incorrecto")
                    TextBox2.Focus()
                    Exit Function
                End If


                For intIndice = 0 To str_obtenido.Trim.Length - 1
                    strCaracteresDigito = str_obtenido.Substring(intIndice, 1)
                    If InStr(strCaracteres, strCaracteresDigito, CompareMethod.Text) Then
                        Mensaje("Sólo debe ingresar números y guión(-)")
                        TextBox2.Focus()
                        Exit Function
                    End If
                Next intIndice
                Dim rucsin As String
                ' For "80012345-6", rucsin is "80012345" and getDV is compared with "6".
                rucsin = str_obtenido.Substring(0, str_obtenido.LastIndexOf("-"))
                ' When the hyphen is the last character, as in "80012345-", nothing is compared
                ' with getDV and the value goes on to be saved.
                If str_obtenido.LastIndexOf("-") + 1 < Len(str_obtenido.Trim) Then
                    Dim dvs As String
                    Dim dv As String
                    ' Everything after the last hyphen is compared with getDV.
                    dvs = str_obtenido.Substring(str_obtenido.LastIndexOf("-") + 1)
                    dv = sentFuncion.getDV(rucsin)
                    If Not dv = dvs Then
                        Mensaje("El digito verificador ingresado es incorrecto")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If


                ' The fourth argument is 0 on this RUC path and 1 on the C.I. path below, with the
                ' unused identifier passed as an empty string.
                If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), str_obtenido.Trim, "", 0, EmpCodigo) Then


                    Mensaje("Ruc actualizado")
                Else
                    Mensaje("El Ruc no fue actualizado")
                    TextBox2.Focus()
                    Exit Function
                End If
            Else
                Exit Function
            End If
        Else
            Dim str_obtenidoCI As String
            Dim resp As String
            ' Reached only when the RUC prompt was not answered SI. A blank or cancelled C.I.
            ' prompt ends the function without saving.
            resp = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ?? - SI/NO").ToUpper.Trim
            If (resp = "SI") Then
                str_obtenidoCI = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                If str_obtenidoCI.Trim <> "" Then
                    If str_obtenidoCI.Length > 20 Then
                        Mensaje("La cantidad de digitos ingresados supera al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If
                    ' A C.I. must be 5 to 20 characters after trimming. The regex then allows
                    ' digits only, so "1234-5" or "12 345" is rejected.
                    If str_obtenidoCI.Trim.Length < 5 Then
                        Mensaje("La cantidad de digitos ingresados es inferior al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If
                    If Not System.Text.RegularExpressions.Regex.IsMatch(str_obtenidoCI.Trim, "\A[0-9]+\z") Then
                        Mensaje("Nº de C.I. no válido, solo debe ingresar números")
                        TextBox2.Focus()
                        Exit Function
                    End If

                Else
                    Exit Function
                End If

                If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", str_obtenidoCI.Trim, 1, EmpCodigo) Then
                    Mensaje("CI actualizado")
                Else
                    Mensaje("CI no fue actualizado")
                    TextBox2.Focus()
                    Exit Function
                End If
            Else

                Exit Function
            End If
        End If

        ' Reached only after a successful save, because every failure path exits earlier. The RUC
        ' and C.I. are re-read from CLIENTES, and if both are empty the client is blocked from
        ' invoicing.
        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
        If (ruc = "" And cedula = "") Then
            Mensaje("No puede facturar con este Cliente")
            TextBox2.Focus()
            Exit Function
        Else

        End If
    End Function

    ''' <summary>
    ''' Has no Return statement, so callers always get 0. An empty RUC answer leads to the C.I.
    ''' flow, and a non-empty answer to the RUC flow, each with its own duplicate check against
    ''' other clients.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        Dim ultimoCaracter As String
        Dim strCaracteres As String
        Dim strCaracteresDigito As String
        Dim marcar As String
        Dim intIndice As Integer
        Dim ciIngresada As String
        Dim srnt2 As String
        strCaracteres = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Chr(8) & Chr(13) & " "
        marcar = "-"


        Dim ent As String
        Dim srnt As String
        Dim str_obtenido As String
        str_obtenido = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        str_obtenido = str_obtenido.Trim
        Select Case str_obtenido.ToUpper

            Case ""
                Mensaje("El Ruc no fue actualizado")
                ciIngresada = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                ' A stored C.I. of "0" ends the function at once. If the entered C.I. equals the
                ' stored one, nothing is done.
                srnt = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
                If srnt = "0" Then
                    Exit Function
                End If
                If Not ciIngresada = srnt Then
                    ' Maximo over CODCLIENTE returns a positive code when some client already has
                    ' this C.I. The loop then repeats until S is typed, and nothing is saved.
                    ' Single quotes in the input are doubled before they are put into the SQL
                    ' text.
                    If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE NUMCEDULA = '" & ciIngresada.Replace("'", "''") & "' ") > 0 Then
                        Do
                            ent = InputBox("ESTA CEDULA YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ").ToUpper.Trim
                            If ent = "S" Then
                                Exit Do
                            End If
                        Loop While ent <> "S"
                    Else
                        ' ent is never assigned on this branch, and Nothing compares unequal to
                        ' "S", so this test always passes.
                        If Not ent = "S" Then
                            If ciIngresada.Trim <> "" Then
                                If ciIngresada.Length > 20 Then
                                    MsgBox("La cantidad de digitos ingresados supera al limite")
                                    TextBox2.Focus()

                                    Exit Function
                                End If
                                ' IsNumeric accepts values such as "-1234567", so the hyphen scan
                                ' below catches what this check lets through. A blank C.I. skips
                                ' both checks and fails later on the five-character minimum.
                                If Not IsNumeric(ciIngresada) Then


                                    MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                    TextBox2.Focus()

                                    Exit Function
                                End If

                            End If


                            Dim largo As Integer
                            Dim caracteres As String
                            largo = ciIngresada.Trim.Length
                            For intIndice = 0 To largo - 1
                                Dim s As String = ciIngresada.Substring(intIndice, 1)

                                caracteres = ciIngresada.Substring(intIndice, 1)
                                If InStr(marcar, s, CompareMethod.Text) Then
                                    MsgBox("No debe ingresar guión(-)")
                                    TextBox2.Focus()
                                    Exit Function
                                End If
                            Next

                            Dim si As String
                            ' Only SI saves, and only when the C.I. has at least 5 characters. NO
                            ' reports that nothing changed. Any other answer, including a blank
                            ' one, keeps prompting until SI is typed and then leaves without
                            ' saving.
                            si = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ??(SI/NO)", "", "")
                            si = si.ToUpper.Trim

                            If Not si = "" Then
                                If si = "SI" Or si = "NO" Then
                                    If si = "SI" Then


                                        If ciIngresada.Length < 5 Then
                                            MsgBox("La cantidad de digitos ingresados es inferior al limite CI no Actualizado")
                                            TextBox2.Focus()
                                        Else
                                            If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", ciIngresada.Trim, 1, EmpCodigo) Then
                                                MsgBox("CI actualizado")
                                            Else
                                                MsgBox("CI no fue actualizado")
                                                TextBox2.Focus()

                                            End If
                                        End If
                                    ElseIf si = "NO" Then
                                        MsgBox("CI no fue actualizado")
                                        TextBox2.Focus()

                                    End If
                                Else
                                    Dim ens As String

                                    Do
                                        ens = InputBox("INGRESE SI PARA SALIR", "", "")
                                        ens = ens.ToUpper.Trim
                                        If ens = "SI" Then
                                            Exit Do
                                        End If
                                    Loop While ens <> "SI"
                                End If

                            ElseIf si = "" Then
                                Dim ens As String
                                Do
                                    ens = InputBox("INGRESE SI PARA SALIR", "", "")
                                    ens = ens.ToUpper.Trim
                                    If ens = "SI" Then
                                        Exit Do
                                    End If
                                Loop While ens <> "SI"
                            End If


                        End If


                    End If
                Else

                End If

            Case Is <> ""
                Dim ent2 As String
                ' A stored RUC of "0" ends the function. If the entered value equals the stored
                ' RUC, it is only validated and never saved again.
                srnt = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
                If srnt = "0" Then
                    Exit Function
                End If


                If (str_obtenido = srnt) Then

                    Dim rucsin As String
                    Dim dvs As String
                    Dim dv As String
                    If str_obtenido.LastIndexOf("-") + 1 > 0 Then
                        rucsin = str_obtenido.Substring(0, str_obtenido.LastIndexOf("-"))
                        If str_obtenido.LastIndexOf("-") + 1 < Len(str_obtenido.Trim) Then
                            ' Only one character after the last hyphen is compared. For
                            ' "80012345-67", the check compares getDV("80012345") with "6".
                            dvs = str_obtenido.Substring(str_obtenido.LastIndexOf("-") + 1, 1)
                            dv = sentFuncion.getDV(rucsin)
                            If Not dv = dvs Then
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

                    For intIndice = 0 To str_obtenido.Trim.Length - 1
                        strCaracteresDigito = str_obtenido.Substring(intIndice, 1)
                        ultimoCaracter = str_obtenido.Substring(intIndice, 1)
                        'Verificamos que el carácter no este en la relación de caracteres que hemos especificado
                        If InStr(strCaracteres, strCaracteresDigito, CompareMethod.Text) Then
                            MsgBox("Sólo debe ingresar números y guión(-)")
                            TextBox2.Focus()
                            Exit Function
                        End If
                    Next
                    ' ultimoCaracter holds the last character after the scan, so this catches a
                    ' trailing hyphen, for which the check-digit comparison above was skipped.
                    If InStr(marcar, ultimoCaracter, CompareMethod.Text) Then
                        MsgBox("Debe ingresar el digito verificador ")
                        TextBox2.Focus()
                    Else
                    End If
                Else
                    ' A positive code means another client already uses this RUC. The loop runs
                    ' until S is typed, each other reply is kept in srnt2, and nothing is saved.
                    If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE RUC = '" & str_obtenido.Replace("'", "''") & "' ") > 0 Then
                        Do
                            ent2 = InputBox("ESTE RUC YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ").ToUpper.Trim
                            If ent2 <> "S" Then
                                srnt2 = ent2
                            End If
                        Loop While ent2 <> "S"
                    Else
                        ' ent2 is unassigned on this branch, so the test always passes. The checks
                        ' then run in order: at most 20 characters, a hyphen present, allowed
                        ' characters only, no trailing hyphen, at least 7 characters, and a check
                        ' digit that matches getDV.
                        If Not ent2 = "S" Then
                            If str_obtenido.Length > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                TextBox2.Focus()
                            ElseIf str_obtenido.LastIndexOf("-") < 0 Then
                                MsgBox("El formato ingresado es incorrecto")
                                TextBox2.Focus()
                            Else
                                For intIndice = 0 To str_obtenido.Trim.Length - 1
                                    strCaracteresDigito = str_obtenido.Substring(intIndice, 1)
                                    ultimoCaracter = str_obtenido.Substring(intIndice, 1)
                                    'Verificamos que el carácter no este en la relación de caracteres que hemos especificado
                                    If InStr(strCaracteres, strCaracteresDigito, CompareMethod.Text) Then
                                        MsgBox("Sólo debe ingresar números y guión(-)")
                                        TextBox2.Focus()
                                        Exit Function
                                    End If
                                Next
                                If InStr(marcar, ultimoCaracter, CompareMethod.Text) Then
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TextBox2.Focus()

                                Else

                                    If str_obtenido.Length < 7 Then
                                        MsgBox("La cantidad de digitos ingresados es inferior al limite")
                                        TextBox2.Focus()
                                    Else
                                        Dim rucsin As String
                                        Dim dvs As String
                                        Dim dv As String
                                        If str_obtenido.LastIndexOf("-") + 1 > 0 Then
                                            rucsin = str_obtenido.Substring(0, str_obtenido.LastIndexOf("-"))
                                            If str_obtenido.LastIndexOf("-") + 1 < Len(str_obtenido.Trim) Then
                                                dvs = str_obtenido.Substring(str_obtenido.LastIndexOf("-") + 1, 1)
                                                dv = sentFuncion.getDV(rucsin)
                                                If Not dv = dvs Then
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

                                        ' Saved with flag 0 and an empty C.I., the same call shape
                                        ' as the RUC path of ActualizarRucClienteayer.
                                        If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), str_obtenido.Trim, "", 0, EmpCodigo) Then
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
    ''' The needed quantity is converted implicitly from TxtMoneda3.Text, so non-numeric text raises
    ''' a cast error before the dialog opens. The shortfall is the needed quantity minus total
    ''' stock: needing 10 with 7.5 in stock shows 2.5.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        Dim necesita As Decimal = TxtMoneda3.Text
        Dim pasar As New frmMensajeSiNo
        sino = ""


        pasar.TextBox19.Focus()
        pasar.Text = "ADVERTENCIA "
        pasar.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        pasar.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        pasar.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "

        pasar.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(Subtract(necesita, CantStockTotal), 2) & ""
        pasar.ShowDialog()
        sino = pasar.TextBox19.Text.Trim.ToUpper
        pasar.Dispose()
    End Sub

    ''' <summary>
    ''' The stock held elsewhere is total minus local: 8 in total with 3 here shows 5 in other
    ''' branches. The reply goes to sino like the other warnings.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        Dim pasar As New frmMensajeSiNo
        sino = ""


        pasar.TextBox19.Focus()
        pasar.Text = "ADVERTENCIA "
        pasar.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        pasar.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        pasar.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        pasar.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(Subtract(CantStockTotal, CantStock), 2) & ""
        pasar.ShowDialog()
        sino = pasar.TextBox19.Text.Trim.ToUpper
        pasar.Dispose()
    End Sub

    ''' <summary>
    ''' Warns about rejected cheques with an orange accent, and the continue or stop decision goes
    ''' to sino.
    ''' </summary>
    Private Sub mensajecheque()
        Dim pasar As New frmMensajeSiNo
        pasar.TopLeftColor.Color = Color.DarkOrange
        sino = ""


        pasar.TextBox19.Focus()
        pasar.Text = "ADVERTENCIA "
        pasar.Label35.Text = "EL CLIENTE POSEE CHEQUES RECHAZADOS "
        pasar.Label1.Text = "¿DESEA CONTINUAR? "
        pasar.ShowDialog()
        sino = pasar.TextBox19.Text.Trim.ToUpper
        pasar.Dispose()
    End Sub

    ''' <summary>
    ''' The same dialog as mensajecheque, but for cheques that have not been deposited yet.
    ''' </summary>
    Private Sub mensajechequeND()
        Dim pasar As New frmMensajeSiNo
        pasar.TopLeftColor.Color = Color.DarkOrange
        sino = ""


        pasar.TextBox19.Focus()
        pasar.Text = "ADVERTENCIA "
        pasar.Label35.Text = "EL CLIENTE POSEE CHEQUES NO DEPOSITADOS "
        pasar.Label1.Text = "¿DESEA CONTINUAR? "
        pasar.ShowDialog()
        sino = pasar.TextBox19.Text.Trim.ToUpper
        pasar.Dispose()
    End Sub

    ''' <summary>
    ''' Raised when the sale price is below cost, and the decision whether to continue goes to sino.
    ''' </summary>
    Private Sub mensajecosto()
        Dim pasar As New frmMensajeSiNo
        pasar.TopLeftColor.Color = Color.DarkOrange
        sino = ""


        pasar.TextBox19.Focus()
        pasar.Text = "ADVERTENCIA "
        pasar.Label35.Text = "EL PRECIO DE VENTA ES MENOR AL COSTO DEL PRODUCTO "
        pasar.Label1.Text = "¿DESEA CONTINUAR? "
        pasar.ShowDialog()
        sino = pasar.TextBox19.Text.Trim.ToUpper
        pasar.Dispose()
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    ''' <summary>
    ''' Prints the current budget through ImprimirPresupuesto, with no confirmation first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ImprimirPresupuesto()

    End Sub

    Private Sub cmdGrabar_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Validated

    End Sub

End Class
End Namespace
