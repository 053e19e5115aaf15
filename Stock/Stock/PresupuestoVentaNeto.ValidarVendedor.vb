' Moves focus between the TxtMoneda fields on arrow and Enter keys, and validates the client code
' in TextBox2 and the voucher type in TextBox3 against database lookups done through sentFuncion.
' Client validation runs when TextBox2 is validated and also through the public validarVendedor.
' It resolves the client, its seller, flags and identity documents, and checks the RUC check digit
' before handing off to FacturacionElectronica.Ws. Voucher validation reads the last used number
' for the voucher type and proposes the next one in TextBox4. Option Compare Text makes every
' string comparison in the file case-insensitive, so "&grabar" also matches "&Grabar".
Option Compare Text
Imports System.Data.SqlClient
Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down arrows move focus to the previous and next currency field; other keys are
    ''' ignored here.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress

        ' Asc of the typed character gives its code; Enter arrives as 13, which equals Keys.Enter,
        ' so the comparison below detects it.
        Dim bKey As Short
        bKey = Asc(e.KeyChar)
        If bKey = Keys.Enter Then
            TxtMoneda6.Focus()
        End If

        ' A character with code 0 is marked handled so it never reaches the text box.
        If bKey = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim bKey As Short
        bKey = Asc(e.KeyChar)
        If bKey = Keys.Enter Then
            ' Writes the marker "linea" into txtFocus before focusing it, so anything that reads
            ' txtFocus's text on focus sees where focus came from.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If bKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Resolves the typed client number into a client code and runs every client check in order,
    ''' stopping at the first failure. The steps are: reject 9999, look up the client, show its name
    ''' and exempt flag, load and vet its seller, warn about missing email or city, check cédula and
    ''' RUC, then start the remote RUC query.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        ' Tests the Tag left by the previous lookup; the message is shown but execution continues,
        ' and the Tag is recomputed further down.
        If TextBox2.Tag = 0 Then
            Mensaje("Debe cargar un Cliente válido")
            TextBox2.Focus()
        End If


        Dim Longi As Int32
        Dim i As Int32
        Dim simbolo As String = "-"
        Dim dvr As String
        If Me.cmdGrabar.Enabled = True Then

            ' Validation only happens in the save or save-modification modes and while the field
            ' is editable; otherwise the method does nothing.
            If (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") And TextBox2.ReadOnly = False Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                If TextBox2.Text <> "" Then

                    If TextBox2.Text = "9999" Then
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Mensaje("No puede presupuestar a este cliente")
                        Exit Sub
                    End If

                    ' Validar_Tabla maps the typed NUMCLIENTE to its CODCLIENTE for the current
                    ' company; the code treats 0 as not found.
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, CStr(Principal.EmpCodigo), True)
                    If TextBox2.Tag = 0 Then
                        CargarCliente(0)
                        If IsNumeric(TextBox2.Text) Then
                            CargarCliente(1)
                        Else
                            Mensaje("Ingrese Valores Numericos!!!")
                        End If
                    Else
                        Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo, True)

                        ' CLIENTEEXENTO equal to 1 shows Label22; any other value hides it.
                        Dim exento As Integer = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, CStr(Principal.EmpCodigo), True)
                        If exento = 1 Then
                            Label22.Visible = True
                        Else
                            Label22.Visible = False
                        End If

                        TextBox7.Text = ""
                        Label29.Text = ""

                        ' The seller code comes from the client's own record, so TextBox7 always
                        ' reflects the seller assigned to that client.
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, CStr(Principal.EmpCodigo), True)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            Dim par_estadovend As Integer = 0
                            ' ISNULL turns a missing state into 0, so only a stored 1 counts as
                            ' inactive. An inactive seller calls CargarCliente(1) and exits before
                            ' the email, city and document checks.
                            par_estadovend = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, CStr(Principal.EmpCodigo), True)
                            If par_estadovend = 1 Then
                                Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                CargarCliente(1)
                                Exit Sub
                            End If

                            ' The seller number must be written to TextBox7.Text first, because
                            ' the description lookup on the next line is keyed by that number, not
                            ' by the code.
                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo, True)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo, True)

                            Principal.sentFunction.ActualizaIRP(TextBox2.Tag, Principal.EmpCodigo)

                        End If
                        ' Val converts the Tag to a number for the lookup; both an empty result
                        ' and the literal text "NULL" are treated as a missing email.
                        Dim email As String = sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", Val(Me.TextBox2.Tag), Principal.EmpCodigo, True)
                        If email = "" Or email = "NULL" Then
                            MessageBox.Show("Cliente no tiene correo asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        ' A city code of "0" or "NULL" only produces a warning; it does not stop
                        ' validation.
                        Dim numciudad As String = sentFuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", Val(Me.TextBox2.Tag), Principal.EmpCodigo, True)
                        If numciudad = "0" Or numciudad = "NULL" Then
                            MessageBox.Show("Verificar ciudad del cliente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If
                    End If

                    ' The check uses the trimmed text, so a value such as " 9999" that passed the
                    ' exact comparison above still skips the identity checks.
                    If TextBox2.Text.Trim <> "9999" Then

                        ' ruc and cedula are not declared in this method, so the values read here
                        ' remain available after it returns.
                        ruc = ""
                        cedula = ""
                        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(Me.TextBox2.Tag), Principal.EmpCodigo, True)

                        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(Me.TextBox2.Tag), Principal.EmpCodigo, True)
                        Dim digitos As Integer
                        Dim dig As String
                        If cedula.Trim <> "" Then

                            ' A cédula longer than 20 characters is rejected before the numeric
                            ' test.
                            If cedula.Length > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                TextBox2.Focus()
                                Exit Sub
                            End If

                            ' IsNumeric accepts a leading minus sign, so a value like "-123"
                            ' passes here. The character scan below rejects it because it contains
                            ' a dash.
                            If Not IsNumeric(cedula) Then
                                MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                TextBox2.Focus()
                                Exit Sub
                            Else
                                digitos = cedula.Trim.Length()
                                For i = 0 To digitos - 1
                                    dig = cedula.Substring(i, 1)
                                    Dim ced As String = cedula.Substring(i, 1)
                                    ' InStr returns the 1-based position of dig inside "-", so a
                                    ' nonzero result means the character is a dash.
                                    If InStr(simbolo, dig) Then
                                        MsgBox("No debe ingresar guión(-)")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                Next
                            End If
                        End If


                        ' A client is rejected when it has neither RUC nor cédula, or when either
                        ' one is stored as "0". For example, ruc "" with cedula "4567" passes, but
                        ' ruc "0" fails whatever the cédula holds.
                        If (ruc = "" And cedula = "") Or ruc = "0" Or cedula = "0" Then
                            Mensaje("No puede facturar con este Cliente")
                            TextBox2.Focus()
                            Exit Sub
                        Else

                            If Ruc <> "" Then
                                ' LastIndexOf returns -1 when there is no dash, so adding 1 gives
                                ' 0 and sends the RUC to the format error. Any dash gives a
                                ' positive value.
                                If ruc.LastIndexOf("-") + 1 > 0 Then
                                    ' Everything before the last dash is the base number whose
                                    ' check digit getDV computes. For "80012345-6", auxruc is
                                    ' "80012345".
                                    Dim auxruc As String = ruc.Substring(0, ruc.LastIndexOf("-"))
                                    ' Compares only when a character follows the dash. With
                                    ' "80012345-6", the dash sits at index 8, and 9 < 10, so "6"
                                    ' is compared with getDV("80012345"). With "80012345-", 9 < 9
                                    ' fails and the comparison is skipped.
                                    If ruc.LastIndexOf("-") + 1 < Len(ruc.Trim()) Then
                                        Dim auxvalidador As String = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                        Dim dvx As String = sentFuncion.getDV(auxruc)
                                        If Not dvx = auxvalidador Then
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

                                digitos = ruc.Trim.Length()

                                ' The loop leaves dvr holding the last character of the RUC. It
                                ' indexes the untrimmed string up to the trimmed length.
                                For i = 0 To digitos - 1
                                    dvr = ruc.Substring(i, 1)
                                Next

                                ' Catches a RUC ending in a dash, such as "80012345-", which the
                                ' digit comparison above skipped.
                                If InStr(simbolo, dvr) Then
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            End If

                            ' Reached only after every local check has passed. The remote RUC
                            ' query receives the client box, the save button, the popup and a
                            ' company-specific timeout.
                            Dim FE As New FacturacionElectronica.Ws()


                            FE._consultaruc(TextBox2, cmdGrabar, WinPopup1,
                                      Principal.sentFunction.GetTimeoutConsultaRUC(Principal.EmpCodigo))
                        End If

                    End If
                Else
                    ' An empty client box gives this message and skips all lookups.
                    Mensaje("Debe cargar un Cliente")
                End If
            End If


        End If
    End Sub
    ''' <summary>
    ''' Runs the same client validation as TextBox2_Validated so it can be called outside the
    ''' Validated event, with two differences. The mode test on the next condition is grouped
    ''' differently, and the seller code is not reloaded from the client.
    ''' </summary>
    Public Sub validarVendedor()
        If TextBox2.Tag = 0 Then
            Mensaje("Debe cargar un Cliente válido")
            TextBox2.Focus()
        End If
        Dim Longi As Int32
        Dim i As Int32
        Dim simbolo As String = "-"
        Dim dvr As String
        If Me.cmdGrabar.Enabled = True Then

            ' And binds tighter than Or here, so the ReadOnly test applies only to "&GrabarMod.";
            ' in "&Grabar" mode validation runs even when the box is read-only.
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." And TextBox2.ReadOnly = False Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                If TextBox2.Text <> "" Then

                    If TextBox2.Text = "9999" Then
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Mensaje("No puede presupuestar a este cliente")
                        Exit Sub
                    End If

                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, CStr(Principal.EmpCodigo), True)
                    If TextBox2.Tag = 0 Then
                        CargarCliente(0)
                        If IsNumeric(TextBox2.Text) Then
                            CargarCliente(1)
                        Else
                            Mensaje("Ingrese Valores Numericos!!!")
                        End If
                    Else
                        Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo, True)

                        Dim exento As Integer = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, CStr(Principal.EmpCodigo), True)
                        If exento = 1 Then
                            Label22.Visible = True
                        Else
                            Label22.Visible = False
                        End If

                        TextBox7.Text = ""
                        Label29.Text = ""

                        ' TextBox7.Tag is not read from the client record in this method. It uses
                        ' whatever seller code the Tag already holds, and 0 stops at the message
                        ' below.
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            Dim par_estadovend As Integer = 0
                            par_estadovend = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, CStr(Principal.EmpCodigo), True)
                            If par_estadovend = 1 Then
                                Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                CargarCliente(1)
                                Exit Sub
                            End If

                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo, True)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo, True)

                            ' ActualizaIRP runs only when an active seller was found, receiving
                            ' the client code and company.
                            Principal.sentFunction.ActualizaIRP(TextBox2.Tag, Principal.EmpCodigo)

                        End If
                        Dim email As String = sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", Val(Me.TextBox2.Tag), Principal.EmpCodigo, True)
                        If email = "" Or email = "NULL" Then
                            MessageBox.Show("Cliente no tiene correo asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        Dim numciudad As String = sentFuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", Val(Me.TextBox2.Tag), Principal.EmpCodigo, True)
                        If numciudad = "0" Or numciudad = "NULL" Then
                            MessageBox.Show("Verificar ciudad del cliente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If
                    End If

                    If TextBox2.Text.Trim <> "9999" Then

                        ruc = ""
                        cedula = ""
                        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(Me.TextBox2.Tag), Principal.EmpCodigo, True)

                        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(Me.TextBox2.Tag), Principal.EmpCodigo, True)

                        If cedula.Trim <> "" Then
                            Dim digitos As Integer
                            Dim dig As String
                            If cedula.Length > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                TextBox2.Focus()
                                Exit Sub
                            End If
                            If Not IsNumeric(cedula) Then
                                MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                TextBox2.Focus()
                                Exit Sub
                            Else
                                digitos = cedula.Trim.Length()
                                For i = 0 To digitos - 1
                                    dig = cedula.Substring(i, 1)
                                    Dim ced As String = cedula.Substring(i, 1)
                                    If InStr(simbolo, dig) Then
                                        MsgBox("No debe ingresar guión(-)")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                Next
                            End If
                        End If

                        ' Same acceptance rule as in TextBox2_Validated: both documents empty, or
                        ' either equal to "0", blocks the client.
                        If (ruc = "" And cedula = "") Or ruc = "0" Or cedula = "0" Then
                            Mensaje("No puede facturar con este Cliente")
                            TextBox2.Focus()
                            Exit Sub
                        Else

                            If Ruc <> "" Then
                                ' The RUC must contain a dash; the text after the last dash is its
                                ' check digit, validated with getDV exactly as in the event
                                ' handler.
                                If ruc.LastIndexOf("-") + 1 > 0 Then
                                    Dim auxruc As String = ruc.Substring(0, ruc.LastIndexOf("-"))
                                    If ruc.LastIndexOf("-") + 1 < Len(ruc.Trim()) Then
                                        Dim auxvalidador As String = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                        Dim dvx As String = sentFuncion.getDV(auxruc)
                                        If Not dvx = auxvalidador Then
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

                                Dim digitos As Integer

                                digitos = ruc.Trim.Length()

                                ' After the loop dvr is the final character of the RUC, and a
                                ' trailing dash is reported as a missing check digit.
                                For i = 0 To digitos - 1
                                    dvr = ruc.Substring(i, 1)
                                Next

                                If InStr(simbolo, dvr) Then
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            End If

                            Dim FE As New FacturacionElectronica.Ws()


                            FE._consultaruc(TextBox2, cmdGrabar, WinPopup1,
                                      Principal.sentFunction.GetTimeoutConsultaRUC(Principal.EmpCodigo))
                        End If

                    End If
                Else
                    Mensaje("Debe cargar un Cliente")
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Validates the voucher type, shows its description, applies the default detail currency and
    ''' proposes the next voucher number. A type with no number range is cleared so it cannot be
    ''' used.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        If Me.cmdGrabar.Enabled = True Then
            ' The dependent-table validation returns a message string that is shown directly
            ' through Mensaje.
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE",
                    "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(Principal.EmpCodigo)))
            If TextBox3.Text <> "" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO",
                                                             TextBox3.Text, Principal.EmpCodigo, True)
                MonedaPredeterminadaDetalle()
                ' Clears the shared printer name whenever a voucher type is selected.
                Principal.nomImpresora = ""

                'Recuperamos el ultimo número de Comprobante de Ventas para establecer el siguiente
                Try
                    ' Ultimo is asked for the last number of this voucher type for the current
                    ' machine, company and the value in TextBox17.Tag.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina3, Principal.EmpCodigo, TextBox17.Tag)
                    Dim I As Boolean = False

                    Try
                        ' Each row overwrites TextBox4 with last number plus one, padded to six
                        ' digits; for example, ultimo 41 gives "000042". The number is only
                        ' proposed in "&Grabar" mode, so in modification mode TextBox4 keeps its
                        ' current value.
                        While dr.Read()
                            If Me.cmdGrabar.Text = "&Grabar" Then
                                numero = dr.Item("ultimo") + 1
                                TextBox4.Text = numero
                                TextBox4.Text = TextBox4.Text.Trim.PadLeft(6, "0")
                            End If
                            I = True
                        End While
                        ' No row means no range for this branch, so the type and number are
                        ' cleared. Exit Sub still runs the Finally block, so the reader is closed.
                        If I = False Then

                            Mensaje("Este comprobante no tiene rango asociado en esta sucursal")
                            TextBox3.Text = ""
                            TextBox3.Tag = 0
                            TextBox4.Text = ""
                            Exit Sub
                        End If
                    Catch
                        ' A failure while reading rows clears the number silently, and the
                        ' blank-number check below then reports it.
                        TextBox4.Text = ""
                    Finally
                        dr.Close()
                    End Try

                Catch ex As Exception
                    ' A failure before reading, for example in Ultimo itself, clears the number
                    ' and shows the exception text.
                    TextBox4.Text = ""
                    Mensaje(ex.Message)

                End Try

                ' A blank TextBox4 at this point means no usable number was obtained, so the
                ' voucher type and its description are reset.
                If TextBox4.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                End If
            Else
                ' An empty voucher box leaves Label20 and TextBox4 as they were and only clears
                ' the text.
                Mensaje("No existe tipo de comprobante")
                TextBox3.Text = ""
            End If
        End If
    End Sub

End Class
End Namespace
