' Drives the save, modify, void, delete and cancel actions of a sales voucher form, plus
' navigation over saved vouchers. Nuevo resets the form and loads defaults. Grabar checks card,
' credit, cash-register and quantity rules before it sends a modified invoice number to
' sentVentasPunto. Anular and Eliminar run a chain of database lookups that block the action once
' the sale has related rows. State is shared through form fields: the cmdGrabar caption selects
' modification mode, CargarDatos marks the navigation dataset as stale, and every navigation
' method calls VerificarDatos before it moves the position in dsRecorrer.
Imports Funcion
Imports SentVentasPunto
Imports SentDetallePc
Imports SentCierreCaja
Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits Form

#Region "Procedimientos"

    ''' <summary>
    ''' Resets the form to a blank voucher. It fills the branch from the session codes, applies the
    ''' configuration loaded by CargarVentasPuntoConfig, and leaves the buttons in editing state
    ''' with the caption "&amp;Grabar".
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        'Sucursal
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Tag = SucCodigo
        Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        CargarVentasPuntoConfig()
        ' ModificaPrecio comes from the configuration just loaded, so this check has to run after
        ' CargarVentasPuntoConfig; a value of 0 locks the price field.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' The current date is filled in only when the date box is empty, so a date typed earlier
        ' is kept across consecutive new vouchers.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        MonedaPredeterminada()
        MonedaPredeterminadaCobro()
        TxtMoneda17.Text = 0
        TxtMoneda31.Text = 0
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        ' Estado, TextBox11 and TextBox13 are set to the values Grabar later reads; TextBox13 = 0
        ' sends the next save down the non-credit path.
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Binds the currency code, number and description to the record marked as default by
    ''' PRIORIDAD, then loads its exchange rate through MonedaCotizacion.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            ' The Tag is read only after the binding is added, because the binding is what fills
            ' it from the dataset.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()

        Catch
        Finally
            ' The Finally block runs whether or not an exception occurred, and the empty Catch
            ' ignores any exception. An empty currency number therefore always ends in the
            ' warning, even after a failure.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Switches the form into modification mode only after the user confirms and no payment has
    ''' been applied to the sale in FACTURAAFECTADA.
    ''' </summary>
    Private Sub Modificar()
        Dim coddetpc As Long
        Dim fact As Long
        coddetpc = TextBox1.Text

        ' Maximo gets a table argument with its own WHERE clause, so any positive result means at
        ' least one linked row exists for this sale.
        fact = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & coddetpc & " ")
        If fact > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        Else

            Dim frmMod As New frmMensaje()
            frmMod.lblMensaje.Text = "Desea modificar el Comprobante"
            frmMod.ShowDialog()
            If frmMod.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                ' Grabar checks this exact caption to decide whether to call ModificaNroFactura.
                Me.cmdGrabar.Text = "&GrabarMod."

            End If
            frmMod.Dispose()
            TextBox21.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Voids the displayed sale. The checks run in order: already voided (ESTADO = 1), applied
    ''' payments, accounting entry, cash-register entry, then a sales-book row with a non-null
    ''' CODCONVENTAS. Only a sale that passes all five is offered for confirmation.
    ''' </summary>
    Private Sub Anular()
        Dim coddetpc As Long
        Dim maxid As Long
        If TextBox1.Text.Length > 0 Then
            coddetpc = TextBox1.Text


            If (sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", coddetpc, EmpCodigo) = 1) Then
                Mensaje("Esta factura ya fue anulada")
            Else

                maxid = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & coddetpc & " ")
                If maxid > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Else


                    If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Else

                        If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                            Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")

                        Else


                            If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                            Else

                                Dim frmDel1 As New frmMensaje()
                                frmDel1.lblMensaje.Text = "Desea anular el Comprobante"
                                frmDel1.ShowDialog()

                                If frmDel1.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                                    ' The detail and installment tables and the displayed totals
                                    ' are passed along with the sale code, so the void is built
                                    ' from the form's current data.
                                    If sentVentasPunto.anular(TextBox1.Text, TextBox17.Tag, detVentasPunto, detCobranza, Val(TextBox3.Tag), Label65.Text, Val(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Val(TextBox2.Tag), TextBox5.Text, TxtMoneda12.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                                        Mensaje("Comprobante anulado correctamente")
                                        ' On success the checkbox is ticked and the detail grid is
                                        ' rebound, so the form shows the sale as voided.
                                        CheckBox1.Checked = True
                                        MakeDataStyle()
                                        dgDetalle.DataSource = myDataSet.tables("detVentasPunto")
                                    Else
                                        Mensaje("El registro no se ha anulado")
                                    End If
                                End If
                                frmDel1.Dispose()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the voucher and, in modification mode, saves it; in every case that reaches the
    ''' end, the form returns to a fresh voucher through Nuevo. Any failed check shows a message and
    ''' exits without resetting the form.
    ''' </summary>
    Private Sub Grabar()
        Dim i As Integer
        For i = 0 To dtTarjeta.Rows.Count - 1
            ' A card type whose CODCLIENTE lookup returns 0 blocks the save, so every card row in
            ' dtTarjeta must map to a client.
            If sentFuncion.Validar_Tabla("CODCLIENTE", "TIPOTARJETA", "CODTARJETA", dtTarjeta.Rows(i).Item("CODTARJETA"), EmpCodigo) = 0 Then
                Mensaje("Una de las tarjetas utilizadas en la forma de cobro no tiene codigo de cliente")
                Exit Sub
            End If
        Next
        If Len(TextBox21.Text) <= 0 Then
            Mensaje("No Cargo el Nuevo Numero de Factura")
            TextBox21.Focus()
            Exit Sub
        End If
        ' TextBox13 = 1 selects credit. With no installments yet, they are generated from the
        ' configured due days. With existing installments, their total must equal the voucher
        ' total.
        If TextBox13.Text = 1 Then
            If detCobranza.Rows.Count = 0 Then
                PrimerVencimiento()

                If IsDate(TextBox22.Text) Then
                    TextBox22.Text = CDate(TextBox22.Text)
                    GeneraCuotas()
                Else
                    Mensaje("Configurar en VentasPunto el Vencimiento de facturas")
                End If
            Else
                MakeTotalesCobranza2()
                Dim a As Decimal
                Dim b As Decimal
                a = TxtMoneda14.Text
                b = TxtMoneda12.Text
                If Not (a = b) Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    ' Setting CargarFormaPago to 3 and focusing the payment option sends the user
                    ' back to edit the installments.
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' On the non-credit path any leftover installments are discarded, so a voucher
            ' switched away from credit does not keep stale installments.
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
            If cmdCobro.Enabled Then
                ' For today's date, a closed register stops every user except level 1, who only
                ' sees the warning. For another date, a future date is always refused, and a
                ' closure on or after that date blocks users other than level 1.
                If CDate(TextBox5.Text) = CDate(Now.ToShortDateString) Then


                    If SentCierreCaja.VerificarCierre(NumCaja, EmpCodigo, TextBox5.Text, "=") Then
                        Mensaje("Atención.!!! La Caja " & NumeroCaja & " ya está cerrada el dia hoy.!")
                        If Not UsuNivel = 1 Then
                            TextBox5.Focus()
                            Exit Sub
                        End If
                    End If
                Else
                    If CDate(TextBox5.Text) > CDate(Now.ToShortDateString) Then
                        Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")
                        TextBox5.Focus()
                        Exit Sub
                    End If
                    If SentCierreCaja.VerificarCierre(NumCaja, EmpCodigo, TextBox5.Text, "<=") Then
                        If UsuNivel <> 1 Then
                            Mensaje("Atención.!!! No puede ingresar movimientos " & vbCrLf & "por que existe un cierre con fecha mayor a la ingresada")
                            TextBox5.Focus()
                            Exit Sub
                        Else
                            Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada")
                        End If
                    End If
                End If


                ' An amount received below the total reopens the payment panel instead of saving;
                ' an equal or higher amount passes.
                If importeTotal > importeIngresado Then
                    Mensaje("El importe cobrado debe ser" & vbCrLf & "mayor o igual al importe total!")
                    Panel3.Visible = True
                    MostrarDataGridCaja()
                    Exit Sub
                End If
            End If
        End If

        Dim tipomay As String
        Dim cantlin As Decimal
        Dim k As Integer
        tipomay = sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, EmpCodigo)

        ' For client type "MAY" the quantities of all detail rows are added up. Example: rows of 5
        ' and 4 give 9, which is below 12, so the save is refused unless VentaAnterior returns
        ' True for this branch, client and value.
        If tipomay = "MAY" Then
            cantlin = 0

            For k = 1 To detVentasPunto.Rows.Count


                cantlin = cantlin + detVentasPunto.Rows(k - 1).Item("Cantidad")

            Next

            If cantlin < 12 Then
                If sentFuncion.VentaAnterior(TextBox17.Tag, TextBox2.Tag, TextBox4.Text) = False Then
                    MsgBox("Para facturar como cliente mayorista," & vbCrLf & " la cantidad total debe superar 12 unidades !!!", MsgBoxStyle.Critical, "VentasPunto")
                    Exit Sub
                End If
            End If
        End If

        If Me.cmdGrabar.Text = "&GrabarMod." Then


            If impresion = 2 Then
                ' And binds tighter than Or here. Example: 13 lines with TxtMoneda17 non-zero are
                ' refused, while 13 lines with it at 0 pass, because 13 is not above 13.
                If detVentasPunto.Rows.Count > 12 And TxtMoneda17.Text <> 0 Or detVentasPunto.Rows.Count > 13 And TxtMoneda17.Text = 0 Then
                    MsgBox("Ha superado el lìmite de lineas para emitir FACTURA," & vbCrLf & " debe cambiar el tipo de comprobante a emitir !!!", MsgBoxStyle.Critical, "VentasPunto")
                    opcion = 0
                    RadioButton1.Checked = True
                    GroupBox4.Enabled = True
                    cmdCobro.Enabled = True
                    Exit Sub
                End If
            End If

            If TxtMoneda31.Text.Length > 0 Then

            End If
            ' ModificaNroFactura returns the sale code, which is written back into TextBox1. A
            ' returned 0 is treated as a failed save.
            TextBox1.Text = sentVentasPunto.ModificaNroFactura(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, Val(codcompro), TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text, detVentasPunto, detCobranza, TextBox13.Text, TextBox18.Text, IpMaquina, NumCaja, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, tipoprecio, TxtMoneda31.Text, CodEncargado, PorEncargado, PorVendedor, IpMaquinaSuc, IpMaquina, TxtMoneda12.TxtMonedaBase, TextBox21.Text, Val(TextBox1.Text), ActuaFactura, FctNueva1, Cont1111)

            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            Mensaje("Registro grabado correctamente")


        End If
        CheckBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        opcion = 0
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
        End If
        ' Nuevo runs last so the saved voucher's fields are cleared only after navigation has been
        ' marked for reload with CargarDatos.
        Nuevo()
    End Sub

    ''' <summary>
    ''' Derives the installment count and first due date from diasVencimiento. Example: 90 days
    ''' gives 90 / 30 = 3, a whole number, so the frequency is 30, there are 3 installments, and the
    ''' first due date is 30 days after the voucher date. With 30 days or fewer, or a quotient with
    ''' a fraction, the full day count becomes the frequency and the count is 0.
    ''' </summary>
    Private Sub PrimerVencimiento()

        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If

        End If
        NumericUpDown1.Value = cantidadcuotas
        ' The due date is counted from the voucher date in TextBox5, not from today, so TextBox5
        ' must hold a valid date before this runs.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub


    Private Sub Cancelar()
        Dim frmDel2 As New frmMensaje()
        frmDel2.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' The No button is preselected so that pressing Enter does not cancel the voucher by
        ' accident.
        frmDel2.cmdNo.Select()
        frmDel2.ShowDialog()
        If frmDel2.DialogResult = System.Windows.Forms.DialogResult.Yes Then

            ' Discounts are reset to 0 through ModificarDescuento before the form is cleared; a
            ' failure here is reported but the cancel still goes on.
            If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            detVentasPunto.Clear()
            limpiar()
            limpiarDetalle()

            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            ' Setting CargarDatos before VerificarDatos forces the navigation dataset to reload
            ' right away.
            CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If

        frmDel2.Dispose()
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the sale after the same linked-row checks as Anular, except the already-voided
    ''' check. Instead, the current ESTADO is read first and passed to eliminar as EstadoAnulado.
    ''' </summary>
    Private Sub Eliminar()
        Dim maxid As Long

        EstadoAnulado = sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", Val(TextBox1.Text), EmpCodigo)
        maxid = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
        If maxid > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
        Else


            If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            Else

                If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")

                Else


                    If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                        Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de VentasPunto")
                    Else

                        Dim frmDel1 As New frmMensaje()
                        frmDel1.lblMensaje.Text = "Desea eliminar el Comprobante"
                        frmDel1.ShowDialog()
                        If frmDel1.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                            If sentVentasPunto.eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentasPunto, detCobranza, Val(TextBox3.Tag), Label65.Text, Val(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Val(TextBox2.Tag), TxtMoneda12.TxtMonedaBase, TextBox5.Text, UsuCodigo, EmpCodigo, EstadoAnulado) Then
                                Mensaje("Registro eliminado correctamente")
                                limpiar()
                                CargarDatos = True
                                VerificarDatos()
                                limpiarDetalle()
                            Else
                                Mensaje("El registro no se ha eliminado")
                            End If

                        End If
                        frmDel1.Dispose()

                    End If
                End If
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub

#End Region


#Region "Navegacion"

    ''' <summary>
    ''' The navigation methods share one pattern: reset EstadoDetalle, let VerificarDatos reload the
    ''' dataset if it is stale, move the binding position, then rebind the controls.
    ''' </summary>
    Public Sub Primero()

        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Siguiente()

        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0

        VerificarDatos()
        ' The last position is Count - 1, so the final row of dsRecorrer is selected.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub


    ''' <summary>
    ''' Reloads the navigation dataset only when CargarDatos is True, then clears the flag, so
    ''' repeated navigation reuses the same data until a save, cancel or delete marks it stale
    ''' again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentVentasPunto.DsRecorrerCodigo(EmpCodigo, SucCodigo, UsuNivel, CodSucursalCaja)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
            ' dtcodigo is taken from the reloaded dataset, so it always refers to the current
            ' table and not to the one that was just cleared.
            dtcodigo = dsRecorrer.Tables("table")
        End If
    End Sub


#End Region

End Class

End Namespace
