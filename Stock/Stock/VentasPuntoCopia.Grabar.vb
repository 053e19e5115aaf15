' Validates and saves a point-of-sale sale, then runs its follow-up steps. Grabar checks, in
' order, the cards used for payment, either the credit installments or the cash-register date and
' amount paid, the wholesale minimum quantity and the invoice line limit. Any failed check stops
' the save with a message. It then inserts the sale through sentVentasPunto and, on success, posts
' it to the shopping API when configured, sends the electronic voucher, optionally prints return
' tickets, prints non-electronic vouchers and resets the form with Nuevo. The other two handlers
' cancel a sale or resend an approved one to the shopping API.
Option Strict Off
Imports FacturacionElectronica

Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    Private Async Sub Grabar()

        Dim i As Integer
        Dim tipopersona As String

        ' Each card row is checked before anything is written; the first card for which
        ' Validar_Tabla returns 0 aborts the whole save.
        For k As Integer = 0 To Me.dtTarjeta.Rows.Count - 1
            If sentFuncion.Validar_Tabla("CODCLIENTE", "TIPOTARJETA", "CODTARJETA", Me.dtTarjeta.Rows(k)("CODTARJETA"), Principal.EmpCodigo) = 0 Then
                Mensaje("Una de las tarjetas utilizadas en la forma de cobro no tiene codigo de cliente")
                Exit Sub
            End If
        Next

        'Segun configuración
        If Me.TextBox13.Text = 1 Then 'credito
            ' With no installments yet they are generated from the first due date; if TextBox22 is
            ' not a date only a message is shown, and the save continues with no installments.
            If detCobranza.Rows.Count = 0 Then
                PrimerVencimiento()
                If IsDate(TextBox22.Text) Then
                    TextBox22.Text = CDate(TextBox22.Text)
                    GeneraCuotas()
                Else
                    Mensaje("Configurar en VentasPunto el Vencimiento de facturas")
                End If

            Else
                ' Totals are recomputed first so TxtMoneda14 reflects the current installments;
                ' the sums must match exactly, e.g. 100000 in installments against a 100500
                ' invoice blocks the save and sets CargarFormaPago to 3.
                MakeTotalesCobranza2()
                Dim TotalCredito As Decimal
                Dim total As Decimal
                TotalCredito = Me.TxtMoneda14.Text
                total = Me.TxtMoneda12.Text
                If TotalCredito <> total Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If

        Else
            ' Outside credit any leftover installments are discarded so none reach the insert.
            detCobranza.Rows.Clear() 'por las dudas borramos cuota
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
            ' The date and amount checks below run only while cmdCobro is enabled.
            If cmdCobro.Enabled Then
                Dim fecha_venta As Date
                fecha_venta = Me.TextBox5.Text
                ' Now.ToShortDateString drops the time, so a sale dated today compares equal;
                ' after a same-day closing only level 1 users may continue.
                If fecha_venta = CDate(Now.ToShortDateString) Then
                    If SentCierreCaja.VerificarCierre(NumCaja, EmpCodigo, Me.TextBox5.Text, "=") = True Then
                        Mensaje("Atención.!!! La Caja " + NumeroCaja + " ya está cerrada el dia hoy.!")
                        If UsuNivel <> 1 Then
                            Me.TextBox5.Focus()
                            Exit Sub
                        End If
                    End If
                ElseIf fecha_venta > CDate(Now.ToShortDateString) Then
                    Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")
                    Me.TextBox5.Focus()
                    Exit Sub
                Else
                    ' For past dates a closing on or after that date blocks everyone but level 1
                    ' users, who only get a warning.
                    If SentCierreCaja.VerificarCierre(NumCaja, EmpCodigo, Me.TextBox5.Text, "<=") = True Then
                        If UsuNivel <> 1 Then
                            Mensaje("Atención.!!! No puede ingresar movimientos " + vbCrLf + "por que existe un cierre con fecha mayor a la ingresada")
                            Me.TextBox5.Focus()
                            Exit Sub
                        Else
                            Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada")
                        End If
                    End If
                End If
                ' A shortfall reopens the cash panel and grid so payment can be completed; an
                ' equal or larger amount passes.
                If importeTotal > importeIngresado Then
                    Mensaje("El importe cobrado debe ser" + vbCrLf + "mayor o igual al importe total!")
                    Panel3.Visible = True
                    MostrarDataGridCaja()
                    Exit Sub
                End If
            End If
        End If

        tipopersona = sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", CStr(tipocliente), EmpCodigo)

        If tipopersona = "MAY" Then

            Dim suma As Decimal
            Dim j As Integer

            With Me.detVentasPunto
                i = .Rows.Count

                ' Quantities from all rows are summed, e.g. five rows of 2 give 10, below 12, so a
                ' wholesale client is refused unless VentaAnterior returns True.
                For j = 1 To i
                    suma = suma + .Rows(j - 1).Item("Cantidad")
                Next

                If suma < 12 Then
                    If sentFuncion.VentaAnterior(Me.TextBox17.Tag, Me.txtCliente.Tag, Me.TextBox4.Text) = False Then
                        MsgBox("Para facturar como cliente mayorista," & vbNewLine & " la cantidad total debe superar 12 unidades !!!", MsgBoxStyle.Critical, "VentasPunto")
                        Exit Sub
                    End If
                End If
            End With
        End If

        ' Only the "&Grabar" caption inserts; with "&Grabar Mod." the insert and follow-ups are
        ' skipped but the form is still reset below.
        If cmdGrabar.Text = "&Grabar" Then

            If impresion = 2 Then
                ' And binds tighter than Or, so the limit is 12 rows when TxtMoneda17 is nonzero
                ' and 13 when it is zero; 13 rows pass only with TxtMoneda17 at 0.
                If Me.detVentasPunto.Rows.Count > 12 And Not Me.TxtMoneda17.Text = 0 Or Me.detVentasPunto.Rows.Count > 13 And Me.TxtMoneda17.Text = 0 Then
                    MsgBox("Ha superado el lìmite de lineas para emitir FACTURA," & vbNewLine & " debe cambiar el tipo de comprobante a emitir !!!", MsgBoxStyle.Critical, "VentasPunto")
                    opcion = 0
                    Me.RadioButton1.Checked = True
                    GroupBox4.Enabled = True
                    cmdCobro.Enabled = True
                    Exit Sub
                End If
            End If

            ' A form Tag of 3 selects the accounting insert, which also takes the transaction type
            ' and purchase order number.
            If Me.Tag = 3 Then
                TextBox1.Text = sentVentasPunto.InsertarVentasContabilidad(Me.TextBox6.Tag, UsuCodigo, EmpCodigo, CInt(Me.TextBox17.Tag), Me.txtCliente.Tag, Me.TextBox3.Tag, Val(codcompro), Me.TextBox4.Text, CDate(Me.TextBox5.Text), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.Text, Me.TextBox7.Tag, Me.Estado, Me.TextBox11.Text, Me.detVentasPunto, Me.detCobranza, Me.TextBox13.Text, Me.TextBox18.Text, IpMaquina, NumCaja, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, tipoprecio, Me.TxtMoneda31.Text, CodEncargado, PorEncargado, PorVendedor, IpMaquinaSuc, IpMaquina, Principal.PuntoExpedicion, Me.TxtMoneda12.TxtMonedaBase, NroTimbrado, serie, fechainciovalidez, Me.cboTipoTransaccion.SelectedValue, Me.txtOrdenCompra.Text)
            Else
                TextBox1.Text = sentVentasPunto.Insertar(Me.TextBox6.Tag, UsuCodigo, EmpCodigo, CInt(Me.TextBox17.Tag), Me.txtCliente.Tag, Me.TextBox3.Tag, Val(codcompro), Me.TextBox4.Text, CDate(Me.TextBox5.Text), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.Text, Me.TextBox7.Tag, Me.Estado, Me.TextBox11.Text, Me.detVentasPunto, Me.detCobranza, Me.TextBox13.Text, Me.TextBox18.Text, IpMaquina, NumCaja, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, tipoprecio, Me.TxtMoneda31.Text, CodEncargado, PorEncargado, PorVendedor, IpMaquinaSuc, IpMaquina, Principal.PuntoExpedicion, Me.TxtMoneda12.TxtMonedaBase, NroTimbrado, serie, fechainciovalidez)
            End If


            ' The insert returns the new sale code into TextBox1; 0 means nothing was saved, and
            ' the later steps use this code.
            If Me.TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If

            Mensaje("Registro grabado correctamente")
            ' The shopping API send is awaited before the electronic voucher is sent.
            If Not APIShopping.APIShopping.baseUrl = "" Then
                Await sentAPIShopping.EnviarAPIShopping(Me.TextBox1.Text, "FACT")
            End If
            Call EnviarComprobanteElectronico(Me.TextBox1.Text, Me.TextBox17.Tag)

            Dim Frm As New frmMensaje
            Dim CadCantTickets As String
            Frm.lblMensaje.Text = "Desea Generar Tickets de Devolución?"
            Frm.cmdNo.Select()
            Frm.ShowDialog()
            If Frm.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                ' The prompt repeats until the text is numeric; cancelling returns an empty
                ' string, which is not numeric, so it asks again.
                Do
                    CadCantTickets = InputBox("Ingrese cantidad de tickets", "uwu", 1)
                    If IsNumeric(CadCantTickets) Then
                        Exit Do
                    End If
                Loop
                ImprimirTicket2(CadCantTickets)
            End If
            Frm.Dispose()

        End If

        ' Controls and flags are restored for the next sale whether or not an insert happened.
        CheckBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        opcion = 0
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        End If

        ' Only voucher types for which the "electronico" check returns 0 are printed here.
        If sentFuncion.Validar_Tabla("electronico", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), EmpCodigo) = 0 Then
            ImprimirComprobante()
        End If

        ' Nuevo runs last so the printing and sending above still see the saved sale's data.
        Nuevo()
    End Sub

    Private Async Sub cmdAnular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        ' The button is disabled before the await so further clicks cannot start a second
        ' cancellation while Anular runs.
        cmdAnular.Enabled = False
        Await Anular()

    End Sub

    Private Async Sub btnReenviarWebService_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReenviarWebService.Click
        ' ToUpper makes the status comparison case-insensitive; only an APROBADO sale is sent to
        ' the shopping API.
        If sentFuncion.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & CLng(Val(TextBox1.Text)) & " -------", TextBox1.Text, Principal.EmpCodigo).ToUpper = "APROBADO" Then

            Dim documentoElectronico As IDocumentoElectronico = New VentaDE(CShort(EmpCodigo))

            If Not APIShopping.APIShopping.baseUrl = "" Then
                Await sentAPIShopping.EnviarAPIShopping(TextBox1.Text, "FACT")
            End If

        Else
            Mensaje("El comprobante aún no esta con un estado APROBADO, intente reenviarlo una vez que esté aprobado")
        End If

    End Sub

End Class
End Namespace
