' Applies a credit note (devolución) to a customer's current account, and handles sending its
' e-mail and printing it. Aplicacion picks a route from the linked sale, its payment mode, the
' customer or invoice balance and the form's Tag. It then hands one or two amounts to four helper
' functions. Each helper fills a CobroCliente or CobroAutomaticoCliente form from this form's
' fields and reports success when that form ends with a positive receipt number in TextBox1. The
' fields existeVenta, totalsaldo and totalsaldofactura are shared between these methods.
' saldocliente or saldofactura must refresh a balance before Aplicacion compares against it.
Namespace stock
Partial Public Class NotaCredito
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the chosen applications succeed and False when a helper fails. Every
    ''' branch shows the outcome with Mensaje before returning. The amount passed to the helpers is
    ''' always in the unit of TxtMoneda12. Balances are compared in the unit of importeMaxi and
    ''' divided back by TxtMoneda1 before being passed on.
    ''' </summary>
    Public Function Aplicacion() As Boolean
        Dim textoMensaje As String
        ' Scales the note amount by the factor in TxtMoneda1 so it can be compared with the
        ' balances. For example, 100 × 7 gives 700. Both texts are converted implicitly, so
        ' non-numeric text throws here before any prompt is shown.
        Dim importeMaxi As Decimal = TxtMoneda12.Text * TxtMoneda1.Text
        Dim Importe As Decimal
        Dim retorno As Integer
        Dim respuesta As Boolean
        ' A positive existeVenta means the note is linked to a sale. In that case the note can be
        ' applied to that sale's invoice. Otherwise only the customer's overall balance is
        ' considered.
        If existeVenta > 0 Then
            ' Reads the sale's MODALIDADPAGO. Only a value of 1 leads to applying against the
            ' invoice. Any other value leads to the offer of an advance receipt.
            retorno = sentfuncion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", existeVenta, Principal.EmpCodigo)
            If retorno = 1 Then
                'existeventa
                Using NewMsg As frmMensaje = New frmMensaje
                NewMsg.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
                NewMsg.ShowDialog()
                If NewMsg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    ' Must run before the comparisons below, because it resets totalsaldofactura
                    ' and sums the pending balance of the invoice for existeVenta.
                    saldofactura()
                    If totalsaldofactura > 0 Then
                        ' This comparison is strict, so an invoice balance exactly equal to
                        ' importeMaxi takes the split path. There, the full balance is applied and
                        ' no remainder receipt is made, because the inner test is also strict.
                        If importeMaxi < totalsaldofactura Then
                            'si el saldo de la factura es mayor a la nota de credito
                            Importe = CDec(TxtMoneda12.Text)
                            respuesta = aplicaCuentaCorrienteAFacturaEspecificada(Importe)
                            If respuesta = True Then
                                textoMensaje = "La Devolución se ha aplicado correctamente!"
                                Call Mensaje(textoMensaje)
                                Return True
                            Else
                                textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                Call Mensaje(textoMensaje)
                                Return False
                            End If
                        Else
                            ' Converts the invoice balance back to the note's unit before applying
                            ' it. For example, with importeMaxi 700, a factor of 7 and a balance
                            ' of 500, this gives 500 / 7 ≈ 71.43. The remaining 200 / 7 ≈ 28.57
                            ' becomes a receipt on account below, and the two parts add back to
                            ' 100.
                            Importe = totalsaldofactura / TxtMoneda1.Text
                            respuesta = aplicaCuentaCorrienteAFacturaEspecificada(Importe)
                            If respuesta = True Then
                                ' The remainder receipt is made only after the invoice application
                                ' succeeds. If it fails, the invoice part has already been
                                ' recorded, but False is still returned.
                                If importeMaxi > totalsaldofactura Then
                                    Importe = (importeMaxi - totalsaldofactura) / TxtMoneda1.Text
                                    Dim respuesta2 As Boolean
                                    respuesta2 = aplicaReciboaCuenta(Importe)
                                    If respuesta2 = True Then
                                        textoMensaje = "La Devolución se ha aplicado correctamente!"
                                        Call Mensaje(textoMensaje)
                                        Return True
                                    Else
                                        textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                        Call Mensaje(textoMensaje)
                                        Return False
                                    End If
                                Else
                                    textoMensaje = "La Devolución se ha aplicado correctamente!"
                                    Call Mensaje(textoMensaje)
                                    Return True
                                End If
                            Else
                                textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                Call Mensaje(textoMensaje)
                                Return False
                            End If
                        End If
                    Else
                        'SI EL SALDO DE LA FACTURA A PAGAR ES 0
                        Importe = CDec(TxtMoneda12.Text)
                        ' With no pending invoice balance, the whole note amount becomes a receipt
                        ' on account.
                        respuesta = aplicaReciboaCuenta(Importe)
                        If respuesta = True Then
                            textoMensaje = "La Devolución se ha aplicado correctamente!"
                            Call Mensaje(textoMensaje)
                            Return True
                        Else
                            textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                            Call Mensaje(textoMensaje)
                            Return False
                        End If
                    End If
                End If
                End Using
            Else
                Using NewMsg2 As frmMensaje = New frmMensaje
                ' Offered when the sale's payment mode is not 1. Answering Yes records the full
                ' note amount as a receipt on account.
                NewMsg2.lblMensaje.Text = "Se genera Recibo de Anticipo?"
                NewMsg2.ShowDialog()
                If NewMsg2.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    Importe = CDec(TxtMoneda12.Text)
                    respuesta = aplicaReciboaCuenta(Importe)
                    If respuesta = True Then
                        textoMensaje = "La Devolución se ha aplicado correctamente!"
                        Call Mensaje(textoMensaje)
                        Return True
                    Else
                        textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                        Call Mensaje(textoMensaje)
                        Return False
                    End If
                End If
                End Using
            End If
        Else
            Using NewMsg As frmMensaje = New frmMensaje
            NewMsg.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
            NewMsg.ShowDialog()
            If NewMsg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                ' Resets and refills totalsaldo from the customer's balance rows. The branch below
                ' relies on this value being current.
                saldocliente()
                If totalsaldo > 0 Then
                    ' Unlike the invoice path, this test uses <=. A balance equal to importeMaxi
                    ' is applied in full with no remainder receipt.
                    If importeMaxi <= totalsaldo Then
                        Importe = CDec(TxtMoneda12.Text)
                        ' With the Tag "AplicaciónFactura", aplicaCuentaCorriente opens the cobro
                        ' form as a dialog for the user to finish. Any other Tag uses
                        ' aplicaAutomatico, which saves without showing a form.
                        If Me.Tag = "AplicaciónFactura" Then
                            respuesta = aplicaCuentaCorriente(Importe)
                            If respuesta = True Then
                                textoMensaje = "La Devolución se ha aplicado correctamente!"
                                Call Mensaje(textoMensaje)
                                Return True
                            Else
                                textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                Call Mensaje(textoMensaje)
                                Return False
                            End If
                        Else
                            respuesta = aplicaAutomatico(Importe)
                            If respuesta = True Then
                                textoMensaje = "La Devolución se ha aplicado correctamente!"
                                Call Mensaje(textoMensaje)
                                Return True
                            Else
                                textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                Call Mensaje(textoMensaje)
                                Return False
                            End If
                        End If
                    Else
                        ' Same split as the invoice path. The customer's whole balance, divided by
                        ' the factor, is applied first. Then the excess (importeMaxi − totalsaldo)
                        ' / factor goes to a receipt on account, but only after the first step
                        ' succeeds.
                        Importe = totalsaldo / TxtMoneda1.Text
                        If Me.Tag = "AplicaciónFactura" Then
                            respuesta = aplicaCuentaCorriente(Importe)
                            If respuesta = True Then
                                Importe = (importeMaxi - totalsaldo) / TxtMoneda1.Text
                                Dim respuesta2 As Boolean
                                respuesta2 = aplicaReciboaCuenta(Importe)
                                If respuesta2 = True Then
                                    textoMensaje = "La Devolución se ha aplicado correctamente!"
                                    Call Mensaje(textoMensaje)
                                    Return True
                                Else
                                    textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                    Call Mensaje(textoMensaje)
                                    Return False
                                End If
                            Else
                                textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                Call Mensaje(textoMensaje)
                                Return False
                            End If
                        Else
                            respuesta = aplicaAutomatico(Importe)
                            If respuesta = True Then
                                Importe = (importeMaxi - totalsaldo) / TxtMoneda1.Text
                                Dim respuesta2 As Boolean
                                respuesta2 = aplicaReciboaCuenta(Importe)
                                If respuesta2 = True Then
                                    textoMensaje = "La Devolución se ha aplicado correctamente!"
                                    Call Mensaje(textoMensaje)
                                    Return True
                                Else
                                    textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                    Call Mensaje(textoMensaje)
                                    Return False
                                End If
                            Else
                                textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                                Call Mensaje(textoMensaje)
                                Return False
                            End If
                        End If
                    End If
                Else
                    Importe = CDec(TxtMoneda12.Text)
                    ' Unlike the other success messages, this one tells the user that the customer
                    ' had no pending balance, so the note became a receipt on account.
                    respuesta = aplicaReciboaCuenta(Importe)
                    If respuesta = True Then
                        textoMensaje = "Este Cliente no tiene saldo pendiente en Cuenta Corriente... se creará un recibo a cuenta"
                        Call Mensaje(textoMensaje)
                        Return True
                    Else
                        textoMensaje = "Ha ocurrido un error al aplicar la Devolución!"
                        Call Mensaje(textoMensaje)
                        Return False
                    End If
                End If
            End If
            End Using
        End If
        ' Reached when the user answers anything other than Yes to a prompt. In that case True is
        ' returned even though nothing was applied.
        Return True
    End Function

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub chkAnulado_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnulado.CheckedChanged

    End Sub

    ''' <summary>
    ''' Shows a CobroCliente dialog prefilled from this note for the given amount. Success is judged
    ''' by the receipt number the dialog leaves in TextBox1 after it closes. This form's fields map
    ''' onto differently named controls on the target, such as TextBox11 to TextBox2 and TextBox2 to
    ''' TextBox3.
    ''' </summary>
    Public Function aplicaCuentaCorriente(ByVal importe As Decimal) As Boolean
        Dim frm As CobroCliente
        frm = New CobroCliente
        frm.Nuevo()
        frm.TextBox2.Text = Me.TextBox11.Text
        frm.TextBox2.Tag = Me.TextBox11.Tag
        frm.Label9.Text = Me.Label30.Text

        frm.TextBox3.Text = Me.TextBox2.Text
        frm.TextBox3.Tag = Me.TextBox2.Tag
        frm.Label10.Text = Me.Label19.Text

        frm.TextBox4.Text = Me.TextBox3.Text
        frm.TextBox4.Tag = Me.TextBox3.Tag
        frm.Label11.Text = Me.Label20.Text

        frm.TextBox5.Text = Me.TextBox4.Text
        frm.TextBox9.Text = Me.TextBox5.Text
        frm.TextBox30.Text = Me.TextBox5.Text
        frm.TextBox6.Text = Me.TextBox6.Text
        frm.TextBox6.Tag = Me.TextBox6.Tag
        frm.Label12.Text = Me.Label21.Text
        Dim valor1, valor2 As Decimal
        valor1 = Me.TxtMoneda1.Text
        valor2 = Me.TxtMoneda2.Text
        ' Passes this note's TxtMoneda1 and TxtMoneda2 values to the cobro form through TextoSQL.
        ' The implicit Decimal conversion above throws if either text is not numeric.
        frm.TxtMoneda25.TextoSQL(valor1)
        frm.TxtMoneda26.TextoSQL(valor2)
        frm.TxtMoneda1.Text = importe
        frm.TxtMoneda3.Text = importe
        frm.TextBox51.Text = "NC"

        frm.TextBox24.Text = ""
        ' Looks up the collection method coded "NC". A result of 0 shows a warning and moves
        ' focus, but setup continues and the dialog still opens.
        frm.TextBox51.Tag = sentfuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, Principal.EmpCodigo)

        If frm.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            frm.TextBox51.Focus()
        Else
            frm.TextBox24.Text = sentfuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, Principal.EmpCodigo)
        End If

        frm.TextBox50.Text = Me.TextBox6.Text
        frm.TextBox50.Tag = Me.TextBox6.Tag
        frm.TextBox25.Text = Me.Label21.Text
        'Cheques
        frm.TxtMoneda5.Text = Me.TxtMoneda1.Text
        frm.TxtMoneda6.Text = Me.TxtMoneda2.Text
        frm.TxtMoneda4.Text = importe

        ' Chains three lookups. The customer number in TextBox2 gives the collector code. That
        ' code gives the collector number, and the number gives the trimmed collector name. An
        ' empty result at one step feeds the next lookup.
        frm.TextBox10.Tag = sentfuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, Principal.EmpCodigo)
        frm.TextBox10.Text = sentfuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, Principal.EmpCodigo)
        frm.Label16.Text = sentfuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", frm.TextBox10.Text, Principal.EmpCodigo)

        frm.TextBox26.Visible = True
        frm.TextBox27.Visible = True
        frm.TextBox28.Visible = True
        frm.TextBox26.Text = Me.TextBox3.Text
        frm.TextBox26.Tag = Me.TextBox3.Tag
        frm.TextBox27.Text = Me.Label20.Text
        frm.TextBox28.Text = Me.TextBox4.Text
        ' cargaFormaPago runs before TxtMoneda1 and TxtMoneda3 are passed through TextoSQL again,
        ' so those two fields are set after it.
        frm.cargaFormaPago()
        frm.TxtMoneda1.TextoSQL(CStr(frm.TxtMoneda1.Text))
        frm.TxtMoneda3.TextoSQL(CStr(frm.TxtMoneda3.Text))
        frm.ShowDialog()
        ' The result is read before Dispose. Val gives 0 for empty or non-numeric text, so a
        ' cancelled dialog or a missing receipt number counts as not applied.
        Dim aplicado As Boolean = Val(frm.TextBox1.Text) > 0
        frm.Dispose()
        If aplicado Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends the electronic document mail only when the stored status is APROBADO. ToUpper makes
    ''' the comparison case-insensitive. Any other status only shows a message.
    ''' </summary>
    Private Sub cmdEnviarMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnviarMail.Click

        Dim FC As New Funcion.Funcion
        ' Val returns 0 for non-numeric text, so an unsaved note yields code 0 in the lookup
        ' condition.
        Dim codDevolucion As Long = CLng(Val(Me.TextBox1.Text))

        If FC.Descripcion_Tabla("ESTADOSET", "DEVOLUCIONDE", "CODDEVOLUCION" & " = " & codDevolucion & " " & "-------", Me.TextBox1.Text, Principal.EmpCodigo).ToUpper = "APROBADO" Then
            Mensaje("Se esta enviando el correo...")
            ' The button is disabled while DocumentoAprobado runs so it cannot be clicked again
            ' until the call returns.
            cmdEnviarMail.Enabled = False
            Dim cdc As String = FC.Descripcion_Tabla("cdc", "DEVOLUCIONDE", "CODDEVOLUCION" & " = " & codDevolucion & " " & "-------", Me.TextBox1.Text, Principal.EmpCodigo)
            Dim DE As New FacturacionElectronica.DevolucionDE(Principal.EmpCodigo)
            ' The cdc value read from DEVOLUCIONDE is handed on as it stands, with no check for an
            ' empty value.
            DE.DocumentoAprobado(cdc)
            cmdEnviarMail.Enabled = True
        Else
            Mensaje("El comprobante aun no esta con un estado APROBADO, intente enviarlo una vez que este aprobado")
        End If
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ' Delegates to ImprimirComprobante.
        Call ImprimirComprobante()
    End Sub


    ''' <summary>
    ''' Works like aplicaAutomatico, but ties the receipt to the invoice of the linked sale and
    ''' saves with Grabar instead of showing a dialog. Success again means a positive receipt number
    ''' in TextBox1.
    ''' </summary>
    Public Function aplicaCuentaCorrienteAFacturaEspecificada(ByVal importe As Decimal) As Boolean
        Dim frm As CobroAutomaticoCliente
        frm = New CobroAutomaticoCliente
        frm.Nuevo()
        frm.TextBox2.Text = Me.TextBox11.Text
        frm.TextBox2.Tag = Me.TextBox11.Tag
        frm.Label9.Text = Me.Label30.Text

        frm.TextBox3.Text = Me.TextBox2.Text
        frm.TextBox3.Tag = Me.TextBox2.Tag
        frm.Label10.Text = Me.Label19.Text

        frm.TextBox4.Text = Me.TextBox3.Text
        frm.TextBox4.Tag = Me.TextBox3.Tag
        frm.Label11.Text = Me.Label20.Text

        frm.TextBox5.Text = Me.TextBox4.Text
        frm.TextBox9.Text = Me.TextBox5.Text
        frm.TextBox30.Text = Me.TextBox5.Text
        frm.TextBox6.Text = Me.TextBox6.Text
        frm.TextBox6.Tag = Me.TextBox6.Tag
        frm.Label12.Text = Me.Label21.Text
        Dim valor1, valor2 As Decimal
        valor1 = Me.TxtMoneda1.Text
        valor2 = Me.TxtMoneda2.Text
        frm.TxtMoneda25.TextoSQL(valor1)
        frm.TxtMoneda26.TextoSQL(valor2)
        frm.TxtMoneda1.Text = importe
        frm.TxtMoneda3.Text = importe
        frm.TextBox51.Text = "NC"

        frm.TextBox24.Text = ""
        frm.TextBox51.Tag = sentfuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, Principal.EmpCodigo)

        If frm.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            frm.TextBox51.Focus()
        Else
            frm.TextBox24.Text = sentfuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, Principal.EmpCodigo)
        End If

        frm.TextBox50.Text = Me.TextBox6.Text
        frm.TextBox50.Tag = Me.TextBox6.Tag
        frm.TextBox25.Text = Me.Label21.Text
        'Cheques
        frm.TxtMoneda5.Text = Me.TxtMoneda1.Text
        frm.TxtMoneda6.Text = Me.TxtMoneda2.Text
        frm.TxtMoneda4.Text = importe

        frm.TextBox10.Tag = sentfuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, Principal.EmpCodigo)
        frm.TextBox10.Text = sentfuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, Principal.EmpCodigo)
        frm.Label16.Text = sentfuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", frm.TextBox10.Text, Principal.EmpCodigo)

        frm.TextBox26.Visible = True
        frm.TextBox27.Visible = True
        frm.TextBox28.Visible = True
        frm.TextBox26.Text = Me.TextBox3.Text
        frm.TextBox26.Tag = Me.TextBox3.Tag
        frm.TextBox27.Text = Me.Label20.Text
        frm.TextBox28.Text = Me.TextBox4.Text
        frm.cargaFormaPago()
        ' existeVenta must be placed in TextBox1.Tag before cargaFacturasAplicadas runs, so that
        ' the load picks up this sale's invoice. Swapping these two lines would load without it.
        frm.TextBox1.Tag = existeVenta
        frm.cargaFacturasAplicadas()
        frm.TxtMoneda1.TextoSQL(CStr(frm.TxtMoneda1.Text))
        frm.TxtMoneda3.TextoSQL(CStr(frm.TxtMoneda3.Text))
        frm.Grabar()
        If Val(frm.TextBox1.Text) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call ImprimirComprobante()
    End Sub

    ''' <summary>
    ''' Builds a CobroAutomaticoCliente the same way and saves it directly. It does not set
    ''' TextBox1.Tag, so cargaFacturasAplicadas runs without a specific sale.
    ''' </summary>
    Public Function aplicaAutomatico(ByVal importe As Decimal) As Boolean
        Dim frm As CobroAutomaticoCliente
        frm = New CobroAutomaticoCliente
        frm.Nuevo()
        frm.TextBox2.Text = Me.TextBox11.Text
        frm.TextBox2.Tag = Me.TextBox11.Tag
        frm.Label9.Text = Me.Label30.Text

        frm.TextBox3.Text = Me.TextBox2.Text
        frm.TextBox3.Tag = Me.TextBox2.Tag
        frm.Label10.Text = Me.Label19.Text

        frm.TextBox4.Text = Me.TextBox3.Text
        frm.TextBox4.Tag = Me.TextBox3.Tag
        frm.Label11.Text = Me.Label20.Text

        frm.TextBox5.Text = Me.TextBox4.Text
        frm.TextBox9.Text = Me.TextBox5.Text
        frm.TextBox30.Text = Me.TextBox5.Text
        frm.TextBox6.Text = Me.TextBox6.Text
        frm.TextBox6.Tag = Me.TextBox6.Tag
        frm.Label12.Text = Me.Label21.Text
        Dim valor1, valor2 As Decimal
        valor1 = Me.TxtMoneda1.Text
        valor2 = Me.TxtMoneda2.Text
        frm.TxtMoneda25.TextoSQL(valor1)
        frm.TxtMoneda26.TextoSQL(valor2)
        frm.TxtMoneda1.Text = importe
        frm.TxtMoneda3.Text = importe
        frm.TextBox51.Text = "NC"

        frm.TextBox24.Text = ""
        frm.TextBox51.Tag = sentfuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, Principal.EmpCodigo)

        If frm.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            frm.TextBox51.Focus()
        Else
            frm.TextBox24.Text = sentfuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, Principal.EmpCodigo)
        End If

        frm.TextBox50.Text = Me.TextBox6.Text
        frm.TextBox50.Tag = Me.TextBox6.Tag
        frm.TextBox25.Text = Me.Label21.Text
        'Cheques
        frm.TxtMoneda5.Text = Me.TxtMoneda1.Text
        frm.TxtMoneda6.Text = Me.TxtMoneda2.Text
        frm.TxtMoneda4.Text = importe

        frm.TextBox10.Tag = sentfuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, Principal.EmpCodigo)
        frm.TextBox10.Text = sentfuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, Principal.EmpCodigo)
        frm.Label16.Text = sentfuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", frm.TextBox10.Text, Principal.EmpCodigo)

        frm.TextBox26.Visible = True
        frm.TextBox27.Visible = True
        frm.TextBox28.Visible = True
        frm.TextBox26.Text = Me.TextBox3.Text
        frm.TextBox26.Tag = Me.TextBox3.Tag
        frm.TextBox27.Text = Me.Label20.Text
        frm.TextBox28.Text = Me.TextBox4.Text
        frm.cargaFormaPago()
        frm.cargaFacturasAplicadas()
        frm.TxtMoneda1.TextoSQL(CStr(frm.TxtMoneda1.Text))
        frm.TxtMoneda3.TextoSQL(CStr(frm.TxtMoneda3.Text))
        frm.Grabar()
        If Val(frm.TextBox1.Text) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Records the amount as a receipt on account. It uses CobroCliente saved directly with Grabar,
    ''' and never calls cargaFacturasAplicadas, so no invoices are loaded for the receipt.
    ''' </summary>
    Public Function aplicaReciboaCuenta(ByVal importe As Decimal) As Boolean
        Dim frm As CobroCliente
        frm = New CobroCliente
        frm.Nuevo()
        frm.TextBox2.Text = Me.TextBox11.Text
        frm.TextBox2.Tag = Me.TextBox11.Tag
        frm.Label9.Text = Me.Label30.Text

        frm.TextBox3.Text = Me.TextBox2.Text
        frm.TextBox3.Tag = Me.TextBox2.Tag
        frm.Label10.Text = Me.Label19.Text

        frm.TextBox4.Text = Me.TextBox3.Text
        frm.TextBox4.Tag = Me.TextBox3.Tag
        frm.Label11.Text = Me.Label20.Text

        frm.TextBox5.Text = Me.TextBox4.Text
        frm.TextBox9.Text = Me.TextBox5.Text
        frm.TextBox30.Text = Me.TextBox5.Text
        frm.TextBox6.Text = Me.TextBox6.Text
        frm.TextBox6.Tag = Me.TextBox6.Tag
        frm.Label12.Text = Me.Label21.Text
        Dim valor1, valor2 As Decimal
        valor1 = Me.TxtMoneda1.Text
        valor2 = Me.TxtMoneda2.Text
        frm.TxtMoneda25.TextoSQL(valor1)
        frm.TxtMoneda26.TextoSQL(valor2)
        frm.TxtMoneda1.Text = importe
        frm.TxtMoneda3.Text = importe
        frm.TextBox51.Text = "NC"

        frm.TextBox24.Text = ""
        frm.TextBox51.Tag = sentfuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, Principal.EmpCodigo)

        If frm.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            frm.TextBox51.Focus()
        Else
            frm.TextBox24.Text = sentfuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, Principal.EmpCodigo)
        End If

        frm.TextBox50.Text = Me.TextBox6.Text
        frm.TextBox50.Tag = Me.TextBox6.Tag
        frm.TextBox25.Text = Me.Label21.Text
        'Cheques
        frm.TxtMoneda5.Text = Me.TxtMoneda1.Text
        frm.TxtMoneda6.Text = Me.TxtMoneda2.Text
        frm.TxtMoneda4.Text = importe

        frm.TextBox10.Tag = sentfuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, Principal.EmpCodigo)
        frm.TextBox10.Text = sentfuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, Principal.EmpCodigo)
        frm.Label16.Text = sentfuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", frm.TextBox10.Text, Principal.EmpCodigo)

        frm.TextBox26.Visible = True
        frm.TextBox27.Visible = True
        frm.TextBox28.Visible = True
        frm.TextBox26.Text = Me.TextBox3.Text
        frm.TextBox26.Tag = Me.TextBox3.Tag
        frm.TextBox27.Text = Me.Label20.Text
        frm.TextBox28.Text = Me.TextBox4.Text


        ' Clears the first two items and then checks only item 0. This leaves exactly one of them
        ' checked whatever the form's defaults were. The list must hold at least two items, or
        ' these calls throw.
        frm.CheckedListBox1.SetItemChecked(0, False)
        frm.CheckedListBox1.SetItemChecked(1, False)
        frm.CheckedListBox1.SetItemChecked(0, True)
        frm.CheckedListBox1.SelectedIndex = 1
        frm.TextBox12.Text = "0"

        frm.cargaFormaPago()
        ' Saves without showing the form. As in the other helpers, Val of TextBox1 decides the
        ' result.
        frm.Grabar()
        If Val(frm.TextBox1.Text) > 0 Then
            Return True
        Else
            Return False

        End If
    End Function

    ''' <summary>
    ''' Sums SALDOCLIENTE over all rows that sentNotaCredito.SaldoCliente returns for the customer
    ''' in TextBox2.Tag and the value in TextBox5. With no rows, totalsaldo stays 0.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        dr = sentNotaCredito.SaldoCliente(Me.TextBox2.Tag, Principal.EmpCodigo, Me.TextBox5.Text)
        Try
            ' An exception while reading, for example a null value in a row, is shown in a message
            ' box. The total then keeps the rows summed so far. Finally closes the reader either
            ' way, but a failure inside SaldoCliente itself happens before Try and is not caught
            ' here.
            Do While dr.Read
                totalsaldo = totalsaldo + dr("SALDOCLIENTE")
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sums SALDOMONEDAPRINCIPAL over every debit row of the invoice for existeVenta. The result is
    ''' 0 when there are no rows, which sends Aplicacion to the receipt-on-account path.
    ''' </summary>
    Private Sub saldofactura()

        totalsaldofactura = 0
        dr = ZalroRex.Debitos_ClienteFactura(existeVenta, Principal.EmpCodigo)
        Try
            Do While dr.Read
                totalsaldofactura = totalsaldofactura + dr("SALDOMONEDAPRINCIPAL")
            Loop
        Catch ex As Exception
            ' As in saldocliente, a read error is shown and the partial sum is kept. The reader is
            ' closed in Finally.
            MsgBox(ex.ToString)
        Finally
            dr.Close()
        End Try
    End Sub
End Class
End Namespace
