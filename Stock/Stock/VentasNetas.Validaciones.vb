' Validates the customer code and the voucher type entered on the net sales form as each field
' loses focus, filling labels, module fields and the next invoice number from lookups through
' sentFuncion, sentVentas and sentdetpc. TextBox3_Validated sets TextBox13 to 0 for cash types and
' 1 for credit types, and TextBox2_Validated then reads TextBox13 and TextBox3 to apply
' credit-only rules, so the voucher type should be validated before the customer. Both handlers
' share form state such as numcompro, codcompro, numero and the range fields. Option Compare Text
' makes every = and <> string test here case-insensitive, so "cre" matches "CRE".
Option Compare Text
Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Checks run only while the save button is enabled and still reads "&Grabar", so they do
        ' not fire in other modes of the button.
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                Dim caracter As String = "-"
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                ' An empty code or the code "1" falls to the "Debe cargar un Cliente" branch at
                ' the end instead of being looked up.
                If TextBox2.Text <> "" And TextBox2.Text.Trim() <> "1" Then
                    '' el Cliente 99999 esta para emergencia
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                    ' A zero Tag means Validar_Tabla returned nothing for this customer number;
                    ' CargarCliente(0) is called and no further checks run.
                    If TextBox2.Tag = 0 Then
                        CargarCliente(0)
                    Else
                        ' Only a status value of 0 continues the validation; any other status
                        ' shows the inactive-customer message in the matching Else.
                        If sentFuncion.Validar_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 0 Then
                            Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            ' A CLIENTEEXENTO value of 1 shows Label35; every other value hides
                            ' it, so a previous customer's flag does not linger.
                            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                                Label35.Visible = True
                            Else
                                Label35.Visible = False
                            End If
                            LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            chequerechazado = sentFuncion.ChequeRechazado(TextBox2.Text, EmpCodigo)
                            ' A nonzero count of rejected cheques asks for confirmation through
                            ' mensajecheque; only an answer other than "NO" or empty in sino lets
                            ' the sale continue, otherwise the code is cleared and focus returns.
                            If chequerechazado <> 0 Then
                                mensajecheque()
                                If sino = "NO" Or sino = "" Then
                                    TextBox2.Text = ""
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            End If
                            ' Same confirmation pattern as above, driven by the count from
                            ' ChequeNodepositado and the prompt in mensajechequeND.
                            chequenodepositado = sentFuncion.ChequeNodepositado(TextBox2.Text, EmpCodigo)
                            If chequenodepositado <> 0 Then
                                mensajechequeND()
                                If sino = "NO" Or sino = "" Then
                                    TextBox2.Text = ""
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            End If
                            ' Customer 99999 skips every RUC and cédula check below but still goes
                            ' through the vendor, segment and balance checks.
                            If TextBox2.Text.Trim() <> "99999" Then
                                ruc = ""
                                cedula = ""
                                ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                                cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                                ' A non-empty cédula must be at most 20 characters, numeric and
                                ' free of hyphens; each failure shows its own message and stops
                                ' the validation.
                                If cedula.Trim() <> "" Then
                                    If cedula.Length > 20 Then
                                        MsgBox("La cantidad de digitos ingresados supera al limite")
                                        TextBox2.Focus()
                                        Exit Sub
                                    ElseIf IsNumeric(cedula) = False Then
                                        MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                    Dim maxMails As Integer = cedula.Trim().Length()
                                    Dim caracterAProcesar As String
                                    For i = 0 To maxMails - 1
                                        caracterAProcesar = cedula.Substring(i, 1)
                                        Dim caracterEnLetra As String = cedula.Substring(i, 1)
                                        ' InStr looks for the single character inside caracter
                                        ' ("-"), so it returns 1 only when that character is a
                                        ' hyphen, which the If treats as True.
                                        If InStr(caracter, caracterAProcesar, CompareMethod.Text) Then
                                            MsgBox("No debe ingresar guión(-)")
                                            TextBox2.Focus()
                                            Exit Sub
                                        End If
                                    Next
                                End If
                                ' The customer is refused when both RUC and cédula are empty, or
                                ' when either one is exactly "0"; a customer with only one of them
                                ' filled passes.
                                If (ruc = "" And cedula = "") Or (ruc = "0") Or (cedula = "0") Then
                                    Mensaje("No puede facturar con este Cliente")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If

                                If ruc <> "" Then
                                    ' The RUC must contain a hyphen; the part before the last
                                    ' hyphen is the base number and the one character after it is
                                    ' the check digit. For "1234567-8", LastIndexOf gives 7,
                                    ' numero is "1234567" and digitoVeri is "8", which must equal
                                    ' getDV("1234567").
                                    If ruc.LastIndexOf("-") + 1 > 0 Then
                                        Dim numero As String = ruc.Substring(0, ruc.LastIndexOf("-"))
                                        ' When the hyphen is the last character, e.g. "1234567-"
                                        ' (8 < 8 is false), the check-digit comparison is skipped
                                        ' and the later test on the last character reports the
                                        ' missing digit.
                                        If ruc.LastIndexOf("-") + 1 < Len(ruc.Trim()) Then
                                            Dim digitoVeri As String = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                            Dim digVeri As String = sentFuncion.getDV(numero)
                                            If digVeri <> digitoVeri Then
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
                                    Dim maxMails As Integer = ruc.Trim().Length
                                    Dim caracterAProcesar As String
                                    ' The loop leaves caracterAProcesar holding only the last
                                    ' character of the RUC, so the InStr test after it fires only
                                    ' when the RUC ends in a hyphen.
                                    For i = 0 To maxMails - 1
                                        caracterAProcesar = ruc.Substring(i, 1)
                                    Next
                                    If InStr(caracter, caracterAProcesar, CompareMethod.Text) Then
                                        MsgBox("Debe ingresar el digito verificador ")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If

                            TextBox7.Text = ""
                            Label29.Text = ""
                            ' The vendor comes from the customer record; its code is kept in
                            ' TextBox7.Tag and used for the status lookup and the vendor fields
                            ' below.
                            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                            Dim estadoVendedor As Integer = 0
                            ' ISNULL makes a missing vendor status count as 0 (active); only
                            ' status 1 blocks the sale and reloads the customer through
                            ' CargarCliente(1).
                            estadoVendedor = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                            If estadoVendedor = 1 Then
                                Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                Call CargarCliente(1)
                                Exit Sub
                            End If
                            Dim cod_rubro As Integer = 0
                            cod_rubro = sentFuncion.Validar_Tabla("CODRUBROCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True)
                            ' A customer without a segment (CODRUBROCLIENTE of 0) cannot be sold
                            ' to; the customer is reloaded and validation stops.
                            If cod_rubro = 0 Then
                                MsgBox("Debe Asignar un Segmento para continuar con la venta")
                                Call CargarCliente(1)
                                Exit Sub
                            End If
                            'asignar nuevamente el estado de irp al clietne limpiando estados anteriores
                            Principal.sentFunction.ActualizaIRP(TextBox2.Tag, EmpCodigo)
                            'validamos la direccion los clientes solo para las ventas a credito
                            If TextBox3.Text = "CRE" Then
                                ' Address and phone are cleared first so values from an earlier
                                ' customer cannot satisfy the check.
                                dirCliente = ""
                                telCliente = ""
                                dirCliente = sentFuncion.Descripcion_Tabla("DIRECCION", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                                telCliente = sentFuncion.Descripcion_Tabla("TELEFONO", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                                ' Missing address or phone shows one combined or one or two
                                ' separate messages and reloads the customer, but there is no Exit
                                ' Sub, so the vendor, balance, email and city checks still run.
                                If dirCliente = "" Or telCliente = "" Then
                                    If dirCliente = "" And telCliente = "" Then
                                        MsgBox("Solicite al Cliente los datos de Dirección y Teléfono")
                                    Else
                                        If dirCliente = "" Then
                                            MsgBox("Solicite al Cliente los datos de Dirección")
                                        End If
                                        If telCliente = "" Then
                                            MsgBox("Solicite al Cliente los datos de Telefono")
                                        End If
                                    End If
                                    Call CargarCliente(1)
                                End If
                            End If
                            'VALIDACION DEL VENDEDOR
                            TextBox7.Text = sentFuncion.Validar_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)

                            ' On credit sales, vendor number 70 is refused; Nuevo is called and
                            ' validation stops.
                            If TextBox7.Text = "70" And TextBox3.Text = "CRE" Then
                                Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
                                Call Nuevo()
                                Exit Sub
                            End If

                            ' A zero vendor code from the customer record only warns and moves
                            ' focus to TextBox7; otherwise the vendor number and name are reloaded
                            ' as text.
                            If TextBox7.Tag = 0 Then
                                Mensaje("Codigo no existe...Verifique!!!")
                                TextBox7.Focus()
                            Else
                                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)
                            End If
                            ' minimafecha is cleared before saldocliente so an earlier customer's
                            ' date cannot trigger the overdue warning.
                            minimafecha = ""
                            saldocliente()
                            ' TextBox13 is 1 only for credit voucher types. feFact is the day
                            ' count from the oldest pending date to the invoice date in TextBox5;
                            ' if that gap is 45 and VencimientoFactura is 30, the warning is
                            ' shown, but the sale is not blocked.
                            If TextBox13.Text = 1 Then
                                If minimafecha <> "" Then
                                    Dim feFact As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                                    If feFact > VencimientoFactura Then
                                        Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                                    End If
                                End If
                            End If

                            Dim emailsString As String
                            emailsString = sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)

                            ' Missing email and, below, a missing or zero city only show an
                            ' informational box; neither stops the validation.
                            If emailsString = "" Or emailsString = "NULL" Then
                                MessageBox.Show("Cliente no tiene correo asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                            Dim ciudadDe As String
                            ciudadDe = sentFuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)

                            If ciudadDe = "0" Or ciudadDe = "NULL" Then
                                MessageBox.Show("Verificar ciudad del cliente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' Reached when the customer status is not 0.
                            Mensaje("Cliente Inactivo Consulte al Aministrador!!!")
                            TextBox2.Focus()
                        End If
                    End If
                Else
                    Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The message from validacion_codigo_tabla_dependiente is shown first, whatever the later
        ' checks decide.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text <> "" Then
            ' Any other code clears the field and leaves the method.
            If TextBox3.Text <> "CON" And TextBox3.Text <> "CRE" And TextBox3.Text <> "CO01" And TextBox3.Text <> "CR01" And TextBox3.Text <> "CO1" And TextBox3.Text <> "BCO" And TextBox3.Text <> "CR1" And TextBox3.Text <> "BCON" And TextBox3.Text <> "BCRE" And TextBox3.Text <> "BCR" Then
                ' The message names only CON and CRE although ten codes are accepted by the test
                ' above.
                Mensaje("Solo puede ingresar los tipos de comprobante CON o CRE !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            ' Cash codes set TextBox13 to 0 and pick the sequence code and report: CON and CO01
            ' map to CON, BCON to BCON, CO1 to CO1 with the SINIVA report, and BCO to BCO with the
            ' Boleta report.
            If TextBox3.Text = "CON" Or TextBox3.Text = "CO1" Or TextBox3.Text = "BCO" Or TextBox3.Text = "CO01" Or TextBox3.Text = "BCON" Then
                TextBox13.Text = 0
                If TextBox3.Text = "CON" Or TextBox3.Text = "CO01" Or TextBox3.Text = "BCON" Then
                    If TextBox3.Text = "BCON" Then
                        numcompro = "BCON"
                        nombrereport = "impFacturasNvoFormato"
                    Else
                        numcompro = "CON"
                        nombrereport = "impFacturasNvoFormato"
                    End If
                Else
                    If TextBox3.Text = "CO1" Then
                        numcompro = "CO1"
                        nombrereport = "impFacturasNvoFormatoSINIVA"
                    Else
                        numcompro = "BCO"
                        nombrereport = "impFacturasNvoFormatoBoleta"
                    End If
                End If
            End If
            ' Credit codes set TextBox13 to 1 but reuse the cash sequence codes and reports: CRE
            ' and CR01 map to CON, BCRE to BCON, CR1 to CO1 and BCR to BCO, so each credit type
            ' draws numbers from its cash counterpart.
            If TextBox3.Text = "CRE" Or TextBox3.Text = "CR1" Or TextBox3.Text = "BCR" Or TextBox3.Text = "CR01" Or TextBox3.Text = "BCRE" Then
                TextBox13.Text = 1
                If TextBox3.Text = "CRE" Or TextBox3.Text = "CR01" Or TextBox3.Text = "BCRE" Then
                    If TextBox3.Text = "BCRE" Then
                        numcompro = "BCON"
                        nombrereport = "impFacturasNvoFormato"
                    Else
                        numcompro = "CON"
                        nombrereport = "impFacturasNvoFormato"
                    End If
                Else
                    If TextBox3.Text = "CR1" Then
                        numcompro = "CO1"
                        nombrereport = "impFacturasNvoFormatoSINIVA"
                    Else
                        numcompro = "BCO"
                        nombrereport = "impFacturasNvoFormatoBoleta"
                    End If
                End If
            End If
            ' codcompro is looked up for the mapped code in numcompro, not for the code typed; a
            ' zero result clears the field and stops.
            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, True)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
            ' The stamp number shown in TextBox24 depends on the branch in TextBox17.Tag, the
            ' voucher code and the machine IpMaquina2.
            TextBox24.Text = sentVentas.recuperarTimbrado(TextBox17.Tag, codcompro, IpMaquina2, EmpCodigo)

            nomImpresora = ""
            TextBox4.Text = ""
            Try
                ' Only the exact codes CRE and CON read the numbering row of IpMaquina2; every
                ' other code, including CO01 and CR01, reads that of IpMaquina. IpMaquinafinal
                ' keeps which machine was used.
                If (TextBox3.Text = "CRE" Or TextBox3.Text = "CON") Then
                    Me.dr = sentdetpc.Ultimo(codcompro, IpMaquina2, EmpCodigo, SucCodigo)
                    IpMaquinafinal = IpMaquina2
                Else
                    Me.dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
                    IpMaquinafinal = IpMaquina
                End If
                Try
                    ' Each row read overwrites the fields, so with several rows the last one wins.
                    ' The next number is ULTIMO + 1, left-padded with zeros to 7 digits and
                    ' prefixed by SucursalTimbrado and PuntoExpedicion; ULTIMO 41 gives "42", the
                    ' loop runs for i from 3 to 7 and adds five zeros, giving "0000042".
                    While Me.dr.Read()
                        numero = CStr(dr.Item("ultimo") + 1)
                        nomImpresora = dr.Item("impresora")
                        nomImpresora2 = dr.Item("impresora2")
                        rango1 = dr.Item("rango1")
                        rango2 = dr.Item("rango2")
                        ultimo_nro = dr.Item("ULTIMO")
                        comparar = dr.Item("compararfecha")
                        If cmdGrabar.Enabled = True Then
                            If 7 = numero.Length Then
                                TextBox4.Text = SucursalTimbrado + PuntoExpedicion + numero
                            Else
                                ' A number already longer than 7 digits makes this loop run zero
                                ' times, so TextBox4 is not filled from this row.
                                For i = numero.Length + 1 To 7
                                    numero = "0" + numero
                                    TextBox4.Text = SucursalTimbrado + PuntoExpedicion + numero
                                Next
                            End If
                        End If
                    End While
                Catch

                Finally
                    ' The reader is closed whether or not reading succeeded; errors from reading
                    ' and from Ultimo are swallowed, so a failure shows only as an empty TextBox4.
                    Me.dr.Close()
                End Try
            Catch
            End Try
            ' An empty invoice number means no usable numbering row was found, so the type is
            ' cleared and focus returns.
            If TextBox4.Text = "" Then
                Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina2 & " !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            ' numero is compared numerically with the range, so "0000042" counts as 42; with
            ' rango1 1 and rango2 500 it is accepted, while 501 clears the type, number and
            ' printer.
            If numero < Val(rango1) Or numero > Val(rango2) Then
                If TextBox3.Text = "CRE" Or TextBox3.Text = "CON" Then
                    Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina2 & " !!!")
                Else
                    Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                End If
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                numero = ""
                nomImpresora = ""
                TextBox4.Text = ""
                TextBox3.Focus()
            Else
                ' A compararfecha value of 1 rejects the number with the same out-of-range message
                ' and clears the same fields even when the number is inside the range.
                If comparar = 1 Then
                    If TextBox3.Text = "CRE" Or TextBox3.Text = "CON" Then
                        Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina2 & " !!!")
                    Else
                        Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                    End If
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    numero = ""
                    nomImpresora = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                Else
                    ' In save mode the machine is first updated with 0 and a flag of 0, then with
                    ' TextBox3.Tag and a flag of 1; the second call runs even if the first reports
                    ' failure.
                    If cmdGrabar.Text = "&Grabar" Then
                        If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
                            Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            TextBox3.Focus()
                        End If
                        If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox3.Tag, UsuCodigo, 1) = False Then
                            Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            TextBox3.Focus()
                        End If
                    End If
                End If
            End If
        Else
            ' Reached when TextBox3 is empty after the dependent-code validation.
            Mensaje("No existe tipo de comprobante")
            TextBox3.Focus()
        End If
    End Sub
End Class
End Namespace
