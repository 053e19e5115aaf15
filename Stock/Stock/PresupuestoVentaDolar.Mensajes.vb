' Collects, validates and stores a client's RUC or cédula, and shows the yes/no warning and
' print-format dialogs used by the dollar sale quote form. ActualizarRucCliente checks the typed
' value against the client's stored value (keyed by TextBox2.Tag and Principal.EmpCodigo) and
' against other clients. It then saves it through SentVentas.ActualizaRucCI. The warning routines
' clear the shared field sino, show a modal frmMensajeSiNo, and leave the trimmed, upper-cased
' answer in sino for the caller to read. impresionlx does the same with implx for the letterhead
' choice. With Option Compare Text, string equality and InStr below ignore case.
Option Compare Text

Imports BD.MySqlConnector
Imports BD
Imports SentVentas
Imports Funcion
Imports SentVentas.Ventas
Imports CrystalDecisions.CrystalReports.Engine
Imports SentProducto.Producto
Imports SentClientes.Clientes
Imports TxtMoneda
Imports Emailer
Imports FnFE

Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

    '#### FACTURA ELECTRONICA ####

#Region "FACTURA ELECTRONICA"
    ''' <summary>
    ''' Prompts for a RUC, pre-filled with the form's ruc value. An empty answer (also what InputBox
    ''' returns on Cancel) switches to updating the cédula instead. All exits are through messages,
    ''' focus on TextBox2 and the labels salida1/salida2. The function never assigns its own return
    ''' value.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        Dim i As Integer
        Dim respuesta, aux As String
        Dim tmp As String
        ' Characters rejected in a RUC. It includes punctuation, both letter cases, accented
        ' vowels, backspace, carriage return and space. It contains no digits and no hyphen, so
        ' only those two pass the scans below.
        Dim valor As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Chr(8) & Chr(13) & " "
        ' Single-character set used with InStr to detect a hyphen, either anywhere in a cédula or
        ' as the last character of a RUC.
        Dim numero As String = "-"
        Dim fmt As String
        Dim DV_Rnew As String

        'OBTENER CI Y RUC
        Dim CI_Rnew As String = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        CI_Rnew = CI_Rnew.Trim

        Select Case CI_Rnew.ToUpper
            Case ""
                Mensaje("El Ruc no fue actualizado")
                CI_Rnew = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                ' Reads the client's stored NUMCEDULA. When the lookup returns "0" the whole
                ' cédula branch is skipped. When the typed cédula equals the stored one, nothing
                ' is updated.
                fmt = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
                If fmt <> "0" Then
                    If CI_Rnew = fmt Then
                        GoTo salida1
                    End If
                    'valido si ya existe la Cedula
                    If sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE NUMCEDULA = '" & CI_Rnew.Replace("\", "\\").Replace("'", "''") & "' ") > 0 Then
                        ' The user can only leave by typing S, in any case. The cédula is then
                        ' left unchanged.
                        Do
                            respuesta = InputBox("ESTA CEDULA YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ")
                            respuesta = respuesta.ToUpper.Trim
                        Loop Until respuesta = "S"
                    ElseIf respuesta <> "S" Then
                        If CI_Rnew.Trim <> "" Then
                            ' Validation order for a cédula: at most 20 characters, IsNumeric must
                            ' accept it, then no hyphen anywhere. Each failure jumps to salida1,
                            ' which ends this Case branch.
                            If CI_Rnew.Length > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                Me.TextBox2.Focus()
                                GoTo salida1
                            End If
                            If IsNumeric(CI_Rnew) = False Then
                                MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                Me.TextBox2.Focus()
                                GoTo salida1
                            End If
                        End If

                        Dim longitud As Integer = CI_Rnew.Trim.Length

                        ' el ciclo verifica que no halla letras  y solo ingrese números
                        For i = 0 To longitud - 1
                            Dim tmp0 As String = CI_Rnew.Substring(i, 1)
                            tmp = CI_Rnew.Substring(i, 1)
                            If InStr(numero, tmp0) <> 0 Then
                                MsgBox("No debe ingresar guión(-)")
                                Me.TextBox2.Focus()
                                GoTo salida1
                            Else
                            End If
                        Next


                        Dim varA As String
                        varA = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ??(SI/NO)")
                        varA = varA.ToUpper.Trim
                        ' Only SI or NO, in any case, are accepted. Any other non-empty text, or
                        ' an empty answer, traps the user in a loop until SI is typed, and nothing
                        ' is saved.
                        If varA <> "" Then
                            If varA = "SI" Or varA = "NO" Then
                                If varA = "SI" Then
                                    ' A cédula shorter than 5 characters is refused even after
                                    ' confirmation.
                                    If CI_Rnew.Length < 5 Then
                                        MsgBox("La cantidad de digitos ingresados es inferior al limite CI no Actualizado")
                                        Me.TextBox2.Focus()
                                        GoTo salida1
                                    End If
                                    ' The cédula goes in the third argument with 1 as the fourth,
                                    ' and the RUC slot is empty. The RUC update below uses the
                                    ' opposite layout with 0.
                                    If SentVentas.ActualizaRucCI(Val(Me.TextBox2.Tag), "", CI_Rnew.Trim, 1, Principal.EmpCodigo) = True Then
                                        MsgBox("CI actualizado")
                                    Else
                                        MsgBox("CI no fue actualizado")
                                        Me.TextBox2.Focus()
                                    End If
                                Else
                                    If varA = "NO" Then
                                        MsgBox("CI no fue actualizado")
                                        Me.TextBox2.Focus()
                                    Else
                                    End If
                                End If
                            Else
                                Do
                                    varA = InputBox("INGRESE SI PARA SALIR")
                                    varA = varA.ToUpper.Trim
                                Loop Until varA = "SI"
                            End If
                        Else
                            If varA = "" Then
                                Do
                                    varA = InputBox("INGRESE SI PARA SALIR")
                                    varA = varA.ToUpper.Trim
                                Loop Until varA = "SI"
                            End If
                        End If
                    End If
                End If

' Target of every GoTo in the cédula branch. Reaching it ends the Case "" block, since VB cases do
' not fall through.
salida1:
            Case Is <> ""
                ' Reads the stored RUC. When it equals the typed value, the value is only
                ' re-validated and never saved. A new value is first checked for duplicates, then
                ' validated and saved.
                fmt = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
                If fmt <> "0" Then
                    If CI_Rnew = fmt Then
                        'valida el digito verificador del Ruc registrado
                        Dim p, dv As String
                        ' The check digit is the single character after the last hyphen, and the
                        ' prefix before it is passed to getDV. For "80012345-6", p is "80012345"
                        ' and dv is "6", which must equal getDV("80012345"). If the hyphen is the
                        ' last character, this comparison is skipped and the trailing-hyphen test
                        ' below reports it instead.
                        If CI_Rnew.LastIndexOf("-") + 1 > 0 Then
                            p = CI_Rnew.Substring(0, CI_Rnew.LastIndexOf("-"))
                            If CI_Rnew.LastIndexOf("-") + 1 < Len(CI_Rnew.Trim) Then
                                dv = CI_Rnew.Substring(CI_Rnew.LastIndexOf("-") + 1, 1)
                                DV_Rnew = sentFuncion.getDV(p)
                                If DV_Rnew <> dv Then
                                    MsgBox("El digito verificador ingresado es incorrecto")
                                    Me.TextBox2.Focus()
                                    GoTo salida2
                                End If
                            End If
                        Else
                            MsgBox("El formato ingresado es incorrecto")
                            Me.TextBox2.Focus()
                            GoTo salida2
                        End If
                        Dim longitud As Integer = CI_Rnew.Trim.Length
                        ' el ciclo verifica que no halla letras  y solo ingrese números y guion
                        For i = 0 To longitud - 1
                            Dim tmp0 As String = CI_Rnew.Substring(i, 1)
                            aux = CI_Rnew.Substring(i, 1)
                            ' Any character from valor rejects the RUC. After the loop, aux holds
                            ' the last character.
                            If InStr(valor, tmp0) <> 0 Then
                                MsgBox("Sólo debe ingresar números y guión(-)")
                                Me.TextBox2.Focus()
                                GoTo salida2
                            End If
                        Next
                        'valida la existencia del digito verificador
                        If InStr(numero, aux) <> 0 Then
                            MsgBox("Debe ingresar el digito verificador ")
                            Me.TextBox2.Focus()
                        End If
                    'valido si ya existe el RUC
                    ElseIf sentFuncion.Maximo("CODCLIENTE", "Clientes WHERE RUC = '" & CI_Rnew.Replace("\", "\\").Replace("'", "''") & "' ") > 0 Then
                        Do
                            respuesta = InputBox("ESTE RUC YA CORRESPONDE A OTRO CLIENTE INGRESE  (S) Salir ")
                            respuesta = respuesta.ToUpper.Trim
                        Loop Until respuesta = "S"
                    ElseIf respuesta <> "S" Then
                        If CI_Rnew.Length > 20 Then
                            MsgBox("La cantidad de digitos ingresados supera al limite")
                            Me.TextBox2.Focus()
                        Else
                            ' A RUC without any hyphen is rejected before the character scan. The
                            ' later check for no hyphen therefore cannot trigger on this path.
                            If CI_Rnew.LastIndexOf("-") < 0 Then
                                MsgBox("El formato ingresado es incorrecto")
                                Me.TextBox2.Focus()
                                GoTo salida2
                            End If
                            Dim longitud As Integer = CI_Rnew.Trim.Length
                            ' el ciclo verifica que no halla letras  y solo ingrese números y guion
                            For i = 0 To longitud - 1
                                Dim tmp0 As String = CI_Rnew.Substring(i, 1)
                                aux = CI_Rnew.Substring(i, 1)
                                If InStr(valor, tmp0) <> 0 Then
                                    MsgBox("Sólo debe ingresar números y guión(-)")
                                    Me.TextBox2.Focus()
                                    GoTo salida2
                                End If
                            Next
                            'valida la existencia del digito verificador
                            If InStr(numero, aux) <> 0 Then
                                MsgBox("Debe ingresar el digito verificador ")
                                Me.TextBox2.Focus()
                            Else
                                ' Length includes the hyphen and check digit, so "12345-6" (7
                                ' characters) is the shortest accepted RUC.
                                If CI_Rnew.Length < 7 Then
                                    MsgBox("La cantidad de digitos ingresados es inferior al limite")
                                    Me.TextBox2.Focus()
                                Else
                                    Dim p, dv As String
                                    If CI_Rnew.LastIndexOf("-") + 1 > 0 Then
                                        p = CI_Rnew.Substring(0, CI_Rnew.LastIndexOf("-"))
                                        If CI_Rnew.LastIndexOf("-") + 1 < Len(CI_Rnew.Trim) Then
                                            dv = CI_Rnew.Substring(CI_Rnew.LastIndexOf("-") + 1, 1)
                                            DV_Rnew = sentFuncion.getDV(p)
                                            If DV_Rnew <> dv Then
                                                MsgBox("El digito verificador ingresado es incorrecto")
                                                Me.TextBox2.Focus()
                                                GoTo salida2
                                            End If
                                        End If
                                    Else
                                        MsgBox("El formato ingresado es incorrecto")
                                        Me.TextBox2.Focus()
                                        GoTo salida2
                                    End If
                                    ' Saved only after every check passed: length 7 to 20, digits
                                    ' and hyphen only, a digit after the last hyphen, and a
                                    ' matching check digit.
                                    If SentVentas.ActualizaRucCI(Val(Me.TextBox2.Tag), CI_Rnew.Trim, "", 0, Principal.EmpCodigo) = True Then
                                        MsgBox("Ruc actualizado")
                                    Else
                                        MsgBox("El Ruc no fue actualizado")
                                        Me.TextBox2.Focus()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
' Target of the RUC branch's early exits. Nothing follows it before the Select ends.
salida2:
            Case Else
        End Select

    End Function

#End Region

#Region "STOCK"
    ''' <summary>
    ''' Asked when the requested quantity in TxtMoneda3 exceeds all available stock. For example,
    ''' selling 10 with 7.5 in stock shows 7.5 available and 2.5 to acquire, both rounded to 2
    ''' decimals. The reply is left in sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock2(ByVal CantStockTotal As Decimal)
        Dim CantidadVenta As Decimal = CDec(Me.TxtMoneda3.Text)
        Dim frm As New frmMensajeSiNo
        Dim varA As String
        ' sino is cleared first, so closing the dialog without typing leaves an empty answer
        ' rather than a previous one.
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        frm.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        frm.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        frm.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(CantidadVenta - CantStockTotal, 2) & ""

        frm.ShowDialog()
        varA = frm.TextBox19.Text.Trim
        sino = varA.ToUpper
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Used when this branch lacks enough stock but the overall total covers it. The difference is
    ''' shown as stock held elsewhere. For example, CantStock 3 and CantStockTotal 8 show 3 here and
    ''' 5 in other branches.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        Dim frm As New frmMensajeSiNo
        Dim varA As String
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        frm.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        frm.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        frm.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2) & ""
        frm.ShowDialog()
        varA = frm.TextBox19.Text.Trim
        sino = varA.ToUpper
        frm.Dispose()
    End Sub
#End Region

#Region "CHEQUE"
    ''' <summary>
    ''' Warns that the client has rejected cheques. The typed reply in sino decides whether the
    ''' caller continues.
    ''' </summary>
    Private Sub mensajecheque()
        Dim frm As New frmMensajeSiNo
        Dim varA As String
        frm.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "EL CLIENTE POSEE CHEQUES RECHAZADOS "
        frm.Label1.Text = "¿DESEA CONTINUAR? "

        frm.ShowDialog()
        varA = frm.TextBox19.Text.Trim
        sino = varA.ToUpper
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Same dialog and sino handling as mensajecheque, but for cheques not yet deposited.
    ''' </summary>
    Private Sub mensajechequeND()
        Dim frm As New frmMensajeSiNo
        Dim varA As String
        frm.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "EL CLIENTE POSEE CHEQUES NO DEPOSITADOS "
        frm.Label1.Text = "¿DESEA CONTINUAR? "

        frm.ShowDialog()
        varA = frm.TextBox19.Text.Trim
        sino = varA.ToUpper
        frm.Dispose()
    End Sub
#End Region



#Region "Costos"
    ''' <summary>
    ''' Shown when the sale price is below the product cost. The caller reads the reply from sino.
    ''' </summary>
    Private Sub mensajecosto()
        Dim frm As New frmMensajeSiNo
        Dim varA As String
        frm.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "EL PRECIO DE VENTA ES MENOR AL COSTO DEL PRODUCTO "
        frm.Label1.Text = "¿DESEA CONTINUAR? "

        frm.ShowDialog()
        varA = frm.TextBox19.Text.Trim
        sino = varA.ToUpper
        frm.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Asks which print layout to use. The cmdSi button is labelled "Sin Membrete" (without
    ''' letterhead) and cmdNo "Con Membrete" (with letterhead).
    ''' </summary>
    Private Sub impresionlx()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea imprimir este Presupuesto en formato"
        frm.cmdSi.Text = "Sin Membrete"
        frm.cmdNo.Text = "Con Membrete"

        ' implx is reset before the dialog so that a stale choice cannot survive.
        implx = ""
        frm.lblMensaje.Focus()
        ' linea de control te deja en el boton por defecto
        frm.ActiveControl = frm.lblMensaje
        ' es para que el polvo este de fondo blanco
        frm.lblMensaje.Select()
        frm.ShowDialog()

        ' Only a Yes result gives "SI", meaning without letterhead. No, or closing the dialog any
        ' other way, gives "NO".
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            implx = "SI"

        Else


            implx = "NO"

        End If
        frm.Dispose()
    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub
End Class
End Namespace
