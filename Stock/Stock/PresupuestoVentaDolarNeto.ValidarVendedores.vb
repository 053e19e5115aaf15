' Validates a budget form's client code before saving and assigns the next document number when a
' voucher type is chosen. Because of Option Compare Text, every string comparison here ignores
' case, including the save-button captions and the "9999" code. A client code is resolved to an
' internal key, and the client's name, exempt flag and assigned vendor are loaded and checked. The
' identity card and RUC are then validated before an online RUC query runs. The ruc and cedula
' fields carry those values between calls. The voucher handler reads the last used number through
' dr and writes the next one.
Option Compare Text

Imports System.Data.SqlClient

Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source of the last used document number for a voucher type, queried in TextBox3_Validated.
    ''' </summary>
    Private sentdetpc As SentDetallePc.DetPc
    'Origen de Datos
    Private dr As SqlDataReader
    ''' <summary>
    ''' Class fields rather than locals, so they keep the values of the last client validated;
    ''' validarVendedores' "9999" branch reads ruc without reloading it.
    ''' </summary>
    Private ruc As String
    Private cedula As String

    ''' <summary>
    ''' Runs after the client code field validates. Each failing check shows a message, returns
    ''' focus to TextBox2 and leaves early, so later checks run only after the earlier ones pass.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim i As Integer
        Dim digito As String = "-"

        ' Only acts while saving is possible and the button caption is one of the two save modes;
        ' otherwise the field is left as typed.
        If cmdGrabar.Enabled = True Then
            ' The ReadOnly test applies to both captions, so a read-only field is never
            ' checked again.
            If (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") And TextBox2.ReadOnly = False Then
                ' Upper-casing first makes the lookups below and the "9999" test use the same form
                ' of the code.
                TextBox2.Text = TextBox2.Text.ToUpper()
                Label19.Text = ""
                'codigo de cliente
                If TextBox2.Text <> "" Then
                    ' Trim makes " 9999 " match too, so the generic cash-customer code is always
                    ' cleared here.
                    If TextBox2.Text.Trim = "9999" Then
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Mensaje("No puede presupuestar a este cliente")
                    Else
                        ' Resolves the visible client number to the internal CODCLIENTE key; a
                        ' result of 0 is treated as no match.
                        TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                        If TextBox2.Tag = 0 Then

                            CargarCliente(0)

                        Else

                            ' The display name is built in SQL as "APELLIDO, NOMBRE" with trailing
                            ' blanks removed from each part.
                            Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            ' Label22 is shown only when the client's CLIENTEEXENTO value is
                            ' exactly 1.
                            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                                Label22.Visible = True
                            Else
                                Label22.Visible = False
                            End If

                            TextBox7.Text = ""
                            Label29.Text = ""
                            ' The vendor comes from the client record, so it is reloaded every
                            ' time the client changes.
                            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                            If TextBox7.Tag = 0 Then
                                Mensaje("Codigo no existe...Verifique!!!")
                                TextBox7.Focus()
                            Else
                                '******************Cliente con vendedor inactivo *****************
                                Dim estadoIncomodo As Integer = 0
                                ' ISNULL makes a vendor with no state read as 0, which passes;
                                ' only state 1 blocks the client.
                                estadoIncomodo = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)

                                If estadoIncomodo = 1 Then
                                    Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                    CargarCliente(1)
                                    Exit Sub
                                End If
                                ' The vendor number is fetched by internal key, and the
                                ' description is then fetched by that number, so both lookups must
                                ' succeed for Label29 to fill.
                                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)

                                Principal.sentFunction.ActualizaIRP(TextBox2.Tag, EmpCodigo)
                            End If
                            ' Both an empty result and the literal text "NULL" count as a missing
                            ' email; this only warns and does not stop validation.
                            Dim correo As String = sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                            If correo = "" Or correo = "NULL" Then
                                MessageBox.Show("Cliente no tiene correo asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            ' A city code of "0" or "NULL" only triggers a warning and does not
                            ' stop validation.
                            Dim codCiudadde As String = sentFuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                            If codCiudadde = "0" Or codCiudadde = "NULL" Then
                                MessageBox.Show("Verificar ciudad del cliente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            'consulta RUC y Cedula de identidad del cliente
                        End If
                        ''''''''''''''''NO PRESUPUESTAR AL CLIENTE DE CONTADO(9999)""""""""""""""""""""
                        If TextBox2.Text.Trim <> "9999" Then

                            ' Control reaches here whether or not the client was found. In that
                            ' case, Val of the tag is 0 and the lookups below run with key 0.
                            ruc = ""
                            cedula = ""

                            ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                            cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                            ' The identity card is checked only when present. The length limit is
                            ' tested on the untrimmed value, while the hyphen scan uses the
                            ' trimmed length.
                            If cedula.Trim <> "" Then 'Validar C.I. 
                                If cedula.Length > 20 Then
                                    MsgBox("La cantidad de digitos ingresados supera al limite")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If

                                ' IsNumeric accepts a value such as "-1234", so the character scan
                                ' below is what rejects the hyphen in it.
                                If IsNumeric(cedula) = False Then
                                    MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If

                                Dim largo As Integer = cedula.Trim.Length
                                Dim result As Integer
                                ' Stops at the first hyphen. For "-1234", index 0 matches and the
                                ' message is shown.
                                For i = 0 To largo - 1
                                    Dim chain As String = cedula.Substring(i, 1)
                                    Dim vari As String = cedula.Substring(i, 1)
                                    result = InStr(digito, chain, CompareMethod.Text)
                                    If result <> 0 Then
                                        MsgBox("No debe ingresar guión(-)")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                Next i
                            End If 'validando sin ruc ni cedula
                            ' And binds tighter than Or, so this reads as (both empty) or ruc is
                            ' "0" or cedula is "0". Example: ruc "" and cedula "4567" passes; ruc
                            ' "0" fails whatever cedula holds.
                            If ruc = "" And cedula = "" Or ruc = "0" Or cedula = "0" Then
                                Mensaje("No puede facturar con este Cliente")
                                TextBox2.Focus()
                                Exit Sub

                            End If

                            If ruc <> "" Then

                                ' primero is the position after the last hyphen, or 0 when there
                                ' is no hyphen. Example: "1234567-8" gives 8, trozo1 "1234567" and
                                ' trozo2 "8".
                                Dim primero As Integer = ruc.LastIndexOf("-") + 1
                                If primero > 0 Then
                                    Dim trozo1 As String = ruc.Substring(0, ruc.LastIndexOf("-"))
                                    ' The check digit is compared only when a character follows
                                    ' the hyphen. For "1234567-" the test 8 < 8 fails and control
                                    ' falls through to the scan below.
                                    If ruc.LastIndexOf("-") + 1 < Len(ruc.Trim) Then
                                        Dim trozo2 As String = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                        ' The value getDV returns for the part before the hyphen
                                        ' must equal the single character after it, or saving is
                                        ' refused.
                                        Dim aaaa As String = sentFuncion.getDV((trozo1))

                                        If aaaa <> trozo2 Then
                                            MsgBox("El digito verificador ingresado en el Ruc es incorrecto No se puede facturar")

                                            TextBox2.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    MsgBox("El formato ingresado es incorrecto")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If

                                Dim largo As Integer = ruc.Trim.Length
                                Dim result As Integer
                                Dim chain As String = Nothing
                                ' The loop only leaves chain holding the character at position
                                ' (trimmed length - 1). The test after it therefore checks whether
                                ' the RUC ends in a hyphen, e.g. "1234567-" ends in "-" and gets
                                ' the message.
                                For i = 0 To largo - 1
                                    chain = ruc.Substring(i, 1)
                                Next i
                                result = InStr(digito, chain, CompareMethod.Text)


                                If result <> 0 Then
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If


                            End If

                            Dim consultaRUC = New FacturacionElectronica.Ws()

                            ' The online RUC query receives the client field, the save button, the
                            ' popup and the company's configured timeout.
                            consultaRUC._consultaruc(TextBox2, cmdGrabar, WinPopup1, Principal.sentFunction.GetTimeoutConsultaRUC(EmpCodigo))
                            ' Resetting ReadOnly keeps the field editable, which the guard at the
                            ' top requires for the next validation to run.
                            TextBox2.ReadOnly = False
                        Else
                            ' Not reached from here, because any code equal to "9999" after
                            ' trimming is turned away above.
                            TextBox2.ReadOnly = True 'Si es 9999 pasamos siguiente sin validar
                            ' This block uses the ruc field as left by an earlier validation,
                            ' since nothing above reloads it on this path.
                            Dim largo As Integer = ruc.Trim.Length
                            Dim result As Integer
                            Dim chain As String = Nothing
                            For i = 0 To largo - 1
                                chain = ruc.Substring(i, 1)
                            Next i
                            result = InStr(digito, chain, CompareMethod.Text)
                            If result <> 0 Then
                                MsgBox("Debe ingresar el digito verificador ")
                                TextBox2.Focus()
                                Exit Sub
                            End If
                        End If

                    End If

                Else
                    Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Repeats the client validation of TextBox2_Validated for callers outside the Validated event,
    ''' with three differences. The guard groups differently, the "9999" test is untrimmed, and the
    ''' vendor key is not reloaded from the client.
    ''' </summary>
    Sub validarVendedores()
        Dim i As Integer
        Dim digito As String = "-"

        If cmdGrabar.Enabled = True Then
            ' And binds tighter than Or, so the ReadOnly test applies only to "&GrabarMod."; with
            ' "&Grabar" this runs even on a read-only field.
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." And TextBox2.ReadOnly = False Then

                TextBox2.Text = TextBox2.Text.ToUpper()
                Label19.Text = ""

                'codigo de cliente
                If TextBox2.Text <> "" Then

                    ' Compared without Trim, so "9999 " with spaces is not caught here. It goes on
                    ' to the lookup and reaches the ReadOnly branch further down.
                    If TextBox2.Text = "9999" Then
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Mensaje("No puede presupuestar a este cliente")
                    Else
                        ' A result of 0 from this lookup is treated as an unknown client and
                        ' handed to CargarCliente(0).
                        TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                        If TextBox2.Tag = 0 Then

                            CargarCliente(0)

                        Else

                            Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                                Label22.Visible = True
                            Else
                                Label22.Visible = False
                            End If

                            TextBox7.Text = ""
                            Label29.Text = ""

                            ' TextBox7.Tag is not refreshed from the client in this routine, so
                            ' the test uses whatever vendor key the field already holds.
                            If TextBox7.Tag = 0 Then
                                Mensaje("Codigo no existe...Verifique!!!")
                                TextBox7.Focus()
                            Else
                                '******************Cliente con vendedor inactivo *****************
                                Dim estadoIncomodo As Integer = 0
                                ' As in the Validated handler, a vendor whose state reads 1 blocks
                                ' the client, and CargarCliente(1) runs before leaving.
                                estadoIncomodo = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)

                                If estadoIncomodo = 1 Then
                                    Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                    CargarCliente(1)
                                    Exit Sub
                                End If
                                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)

                                Principal.sentFunction.ActualizaIRP(TextBox2.Tag, EmpCodigo)
                            End If
                            Dim correo As String = sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                            If correo = "" Or correo = "NULL" Then
                                MessageBox.Show("Cliente no tiene correo asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Dim codCiudadde As String = sentFuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                            If codCiudadde = "0" Or codCiudadde = "NULL" Then
                                MessageBox.Show("Verificar ciudad del cliente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                            'consulta RUC y Cedula de identidad del cliente
                        End If

                        ''''''''''''''''NO PRESUPUESTAR AL CLIENTE DE CONTADO(9999)""""""""""""""""""""
                        If TextBox2.Text.Trim <> "9999" Then


                            ' From here down, the identity card, the "0"/empty rule and the RUC
                            ' check digit follow the same steps and worked cases as in
                            ' TextBox2_Validated.
                            ruc = ""
                            cedula = ""

                            ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                            cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                            If cedula.Trim <> "" Then 'Validar C.I. 
                                If cedula.Length > 20 Then
                                    MsgBox("La cantidad de digitos ingresados supera al limite")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If

                                If IsNumeric(cedula) = False Then
                                    MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If

                                Dim largo As Integer = cedula.Trim.Length
                                Dim result As Integer
                                For i = 0 To largo - 1
                                    Dim chain As String = cedula.Substring(i, 1)
                                    Dim vari As String = cedula.Substring(i, 1)
                                    result = InStr(digito, chain, CompareMethod.Text)
                                    If result <> 0 Then
                                        MsgBox("No debe ingresar guión(-)")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                Next i
                            End If 'validando sin ruc ni cedula
                            If ruc = "" And cedula = "" Or ruc = "0" Or cedula = "0" Then
                                Mensaje("No puede facturar con este Cliente")
                                TextBox2.Focus()
                                Exit Sub

                            End If

                            If ruc <> "" Then

                                Dim primero As Integer = ruc.LastIndexOf("-") + 1
                                If primero > 0 Then
                                    Dim trozo1 As String = ruc.Substring(0, ruc.LastIndexOf("-"))
                                    If ruc.LastIndexOf("-") + 1 < Len(ruc.Trim) Then
                                        Dim trozo2 As String = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                        Dim aaaa As String = sentFuncion.getDV((trozo1))

                                        If aaaa <> trozo2 Then
                                            MsgBox("El digito verificador ingresado en el Ruc es incorrecto No se puede facturar")

                                            TextBox2.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    MsgBox("El formato ingresado es incorrecto")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If

                                Dim largo As Integer = ruc.Trim.Length
                                Dim result As Integer
                                Dim chain As String = Nothing
                                For i = 0 To largo - 1
                                    chain = ruc.Substring(i, 1)
                                Next i
                                result = InStr(digito, chain, CompareMethod.Text)


                                If result <> 0 Then
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If


                            End If

                            Dim consultaRUC = New FacturacionElectronica.Ws()

                            consultaRUC._consultaruc(TextBox2, cmdGrabar, WinPopup1, Principal.sentFunction.GetTimeoutConsultaRUC(EmpCodigo))
                            TextBox2.ReadOnly = False
                        Else
                            ' Reached when the trimmed code is "9999" but the untrimmed one was
                            ' not. Marking the field read-only makes the Validated handler skip it
                            ' until ReadOnly is cleared.
                            TextBox2.ReadOnly = True 'Si es 9999 pasamos siguiente sin validar
                            Dim largo As Integer = ruc.Trim.Length
                            Dim result As Integer
                            Dim chain As String = Nothing
                            For i = 0 To largo - 1
                                chain = ruc.Substring(i, 1)
                            Next i
                            result = InStr(digito, chain, CompareMethod.Text)
                            If result <> 0 Then
                                MsgBox("Debe ingresar el digito verificador ")
                                TextBox2.Focus()
                                Exit Sub
                            End If
                        End If

                    End If

                Else
                    Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs after the voucher type field validates. It fills the description, switches to the
    ''' dollar default currency and, for a new document, proposes the next number.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled = True Then
            ' Whatever message the dependent-code check returns is shown; it receives the button,
            ' the field and its label along with the table and column names.
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

            If TextBox3.Text <> "" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
                ' Called on every accepted voucher type, so changing the type resets the currency
                ' to the dollar default.
                MonedaPredeterminadaDolares()

                nomImpresora = ""

                Try
                    ' The last number is looked up per voucher type, machine, company and
                    ' TextBox17's key. A different TextBox17 selection can therefore give a
                    ' different range.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina3, EmpCodigo, TextBox17.Tag)
                    Dim Operativo As Boolean = False
                    Try
                        ' If several rows come back, the last one read sets the number. Any row at
                        ' all marks the voucher as having a range.
                        While dr.Read()
                            If cmdGrabar.Text = "&Grabar" Then
                                ' Only a new document gets a proposed number; in modify mode
                                ' TextBox4 keeps its value. Example: ultimo 41 gives 42, shown as
                                ' "000042".
                                numero = dr.Item("ultimo") + 1
                                TextBox4.Text = numero
                                TextBox4.Text = TextBox4.Text.Trim.PadLeft(6, "0")

                            End If
                            Operativo = True
                        End While

                        ' No rows means no range for this branch. The fields are cleared, and the
                        ' Finally block still closes the reader before the Exit Sub takes effect.
                        If Operativo = False Then
                            Mensaje("Este comprobante no tiene rango asociado en esta sucursal")
                            TextBox3.Text = ""
                            TextBox3.Tag = 0
                            TextBox4.Text = ""
                            Exit Sub
                        End If
                    Catch
                        ' A failure while reading leaves a new document without a number, which
                        ' the check after the Try reports.
                        If cmdGrabar.Text = "&Grabar" Then TextBox4.Text = ""
                    Finally
                        ' Closing here covers a normal end, the early exit and a read error alike.
                        dr.Close()
                    End Try
                Catch ex As Exception
                    ' Covers a failure of the Ultimo call itself. The number is cleared only in
                    ' new-document mode, as in the inner handler.
                    If cmdGrabar.Text = "&Grabar" Then TextBox4.Text = ""
                End Try

                ' In modify mode this fires only if TextBox4 was already empty, since neither
                ' catch clears it there.
                If TextBox4.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                End If
            Else
                Mensaje("No existe tipo de comprobante")
                TextBox3.Text = ""
            End If
        End If
    End Sub
End Class
End Namespace
