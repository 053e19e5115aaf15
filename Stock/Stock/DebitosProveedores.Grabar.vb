' Handles saving, cancelling, deleting and looking up supplier debit purchase documents on this
' form. Grabar checks the header fields in a fixed order, reformats the money boxes, and checks
' either the installments or the payment form. It then checks for duplicates and, in new mode,
' inserts through sentDebitosProveedores.insertar3. The caption of cmdGrabar, "&Grabar" or
' "&GrabarMod.", decides whether the new-document or modify path runs. Cancelar and BuscarXNumero
' both rebuild the installment view through CargaFacturaCobrar and shared fields such as
' cuentacuota and CargarDatos. Eliminar runs a chain of database checks before asking for
' confirmation.
Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

#Region " Metodos "
    Private Sub Grabar()
        Dim Datos(999999) As String
        Dim intNumcuota As Long
        Dim validadorComprobante As Long
        ' Each check stops at the first failure and focuses the control involved, so one save
        ' attempt shows at most one message.
        If TextBox2.Text.Trim = "" Then
            Mensaje("No ha seleccionado un Proveedor", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("No ha seleccionado un tipo de comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese Numero de comprobante", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If
        If Fecha2.FechaCadena = "" Then
            Mensaje("Ingrese una fecha de proceso", WinPopup1)
            Fecha2.Focus()
            Exit Sub
        End If

        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese el Responsable", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If TextBox4.Text.Trim = "" Then
            Mensaje("No ha seleccionado una moneda para este Comprobante", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Or TxtMoneda1.Text = "0" Then
            Mensaje("No ha cargado una Cotización1", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Or TxtMoneda2.Text = "0" Then
            Mensaje("No ha cargado una Cotización2", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' The document total is read from TxtMoneda7's base value, and a zero total blocks saving
        ' before the payment checks run.
        If TxtMoneda7.TxtMonedaBase = 0 Then
            Mensaje("La factura debe tener un Importe", WinPopup1)
            TxtMoneda6.Focus()
            Exit Sub
        End If
        If TextBox11.Text.Length = 0 Then
            Mensaje("Indique la Modalidad de Pago del Comprobante", WinPopup1)
            RadioButton1.Focus()
            Exit Sub
        End If
        If TextBox12.Text.Length = 0 Then
            Mensaje("Ingrese el centro de costo", WinPopup1)
            TextBox12.Focus()
            Exit Sub
        End If
        ' Every money box is passed its own current text through TextoText before any of them is
        ' read below, so the later CDec and TxtMonedaBase reads see the values after this call.
        TxtMoneda1.TextoText(TxtMoneda1.Text)
        TxtMoneda2.TextoText(TxtMoneda2.Text)
        TxtMoneda3.TextoText(TxtMoneda3.Text)
        TxtMoneda4.TextoText(TxtMoneda4.Text)
        TxtMoneda5.TextoText(TxtMoneda5.Text)
        TxtMoneda6.TextoText(TxtMoneda6.Text)
        TxtMoneda7.TextoText(TxtMoneda7.Text)
        TxtMoneda8.TextoText(TxtMoneda8.Text)
        TxtMoneda9.TextoText(TxtMoneda9.Text)
        TxtMoneda13.TextoText(TxtMoneda13.Text)
        TxtMoneda14.TextoText(TxtMoneda14.Text)
        ' With RadioButton2 checked, the document must have installment rows in detcobranza whose
        ' total (TxtMoneda14) equals the document total (TxtMoneda7). Otherwise it needs
        ' payment-form rows in detFormaPago that TotalFormaCobro accepts.
        If RadioButton2.Checked = True Then
            If detcobranza.Rows.Count = 0 Then
                Mensaje("Ingrese las cuotas", WinPopup1)
                NumericUpDown1.Focus()
                Exit Sub
            ElseIf CDec(TxtMoneda14.Text) <> CDec(TxtMoneda7.Text) Then
                ' A mismatch is only rejected when TextBox11 compares greater than zero.
                ' CargarFormaPago is set to 3 before returning.
                If TextBox11.Text > 0 Then
                    Mensaje("El importe total de Cuotas  debe coincidir con el importe total del Comprobante", WinPopup1)
                    CargarFormaPago = 3
                    NumericUpDown1.Focus()
                    Exit Sub
                End If
            End If
        Else
            If detFormaPago.Rows.Count = 0 Then
                ' With no payment rows, acknowledging the box opens the payment entry through
                ' LinkLabel2_Click and abandons this save, so the user must press save again
                ' afterwards.
                If MsgBox("Debe ingresar la Forma de Pago", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Forma de Pago") = MsgBoxResult.Ok Then
                    LinkLabel2_Click(Nothing, Nothing)
                    Exit Sub
                End If

            Else
                If TotalFormaCobro() = False Then
                    Mensaje("El total de Forma de Pago ingresado no coincide con el total de la Factura", WinPopup1)
                    LinkLabel2.Focus()
                    Exit Sub
                End If
            End If
        End If


        ' Looks up an existing purchase with the same NUMCOMPRA for this company, voucher type
        ' (TextBox3.Tag) and supplier (TextBox2.Tag). The extra conditions are concatenated after
        ' EmpCodigo into the filter argument.
        validadorComprobante = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox6.Text.Trim, EmpCodigo.ToString & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND CODPROVEEDOR = " & Val(TextBox2.Tag))
        If validadorComprobante > 0 Then
            Mensaje("Comprobante de Compras ya Existe", WinPopup1)
            TextBox6.Focus()
            ' A duplicate only aborts in new mode. In modify mode the message is shown and the
            ' flow continues.
            If Me.cmdGrabar.Text = "&Grabar" Then Exit Sub
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' insertar3 receives the header values, the base amounts and the detail tables
            ' (installments, payment form, cards, cheques, credit notes), and its return is
            ' written into TextBox8 as the document code.
            TextBox8.Text = sentDebitosProveedores.insertar3(TextBox12.Tag, 1, TextBox4.Tag, UsuCodigo, EmpCodigo,
                                                                Me.TextBox17.Tag, Me.TextBox2.Tag, Me.TextBox3.Tag,
                                                                Me.TextBox6.Text, CDate(Me.Fecha1.FechaCadena), Me.TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, TxtMoneda9.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda7.TxtMonedaBase,
                                                                TxtMoneda3.TxtMonedaBase, Me.TextBox5.Text, Me.TextBox9.Text, detcobranza, Me.TextBox1.Tag, TextBox11.Text, mIVA, Label21.Text, TxtConta1.Tag, TxtConta2.Tag, TextBox13.Text, detFormaPago, dtTarjeta, dtCheque, dtNotaCredito, Fecha2.FechaCadena)

            ' A returned code of zero is treated as a failed insert and ends the method before
            ' printing is offered.
            If Not CDbl(TextBox8.Text) = 0 Then
                Mensaje("El registro se ha guardado correctamente", WinPopup1)
            Else
                Mensaje("Registro no se ha guardado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            Dim frr As New frmMensaje
            frr.lblMensaje.Text = "Desea Imprimir el Comprobante.?"
            frr.ShowDialog()
            If frr.DialogResult = DialogResult.Yes Then
                ImprimirOrdenPago()
            Else
                Mensaje("Comprobante no Impreso...", WinPopup1)
            End If
            frr.Dispose()
        End If
        ' The modify path performs no database write in this method; it only offers printing.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            Dim frr As New frmMensaje
            frr.lblMensaje.Text = "Desea Imprimir el Comprobante.?"
            frr.ShowDialog()
            If frr.DialogResult = DialogResult.Yes Then
                ImprimirOrdenPago()
            Else
                Mensaje("Comprobante guardado Correctamente", WinPopup1)
            End If
            frr.Dispose()
        End If
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' Modify mode just restores the caption. New mode clears and reloads the form, then moves
        ' the dsRecorrer binding to its last row before rebinding.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            limpiar()
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
            AsignarDataBinds(dsRecorrer)
        End If
    End Sub
    ''' <summary>
    ''' Discards the current entry. It clears the installment table first so that limpiar and the
    ''' later reload start from an empty detcobranza.
    ''' </summary>
    Private Sub Cancelar()
        detcobranza.Clear()
        limpiar()
        HabilitarBotones()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            VerificarDatos()
            ' CargaFacturaCobrar runs twice, with cuentacuota reset to 0 between the calls, so the
            ' count tested below comes from the second call.
            CargaFacturaCobrar()
            CargarDatos = True
            MonedaCotizacion()
            DgCuotas.DataBindings.Clear()
            cuentacuota = 0
            CargaFacturaCobrar()
            ' The installment spinner takes the loaded count (for example, 3 rows sets it to 3),
            ' and both branches put fechaPV into TextBox22.
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 1
                    TextBox22.Text = fechaPV
                Else
                    NumericUpDown1.Value = cuentacuota
                    TextBox22.Text = fechaPV
                End If

            End If
            DecimalMoneda()
            totales()
            EstadoDetalle = 0
            EstadoDetalle2 = 0
            Me.cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Deletion requires a nonzero code in TextBox8. Each check below ends the method with a
    ''' message if the document is already in use.
    ''' </summary>
    Private Sub Eliminar()
        Dim CodRelacion As Long
        If Val(TextBox8.Text.Trim) = 0 Then
            Mensaje("No se ha seleccionado un comprobante", WinPopup1)
        Else
            ' The balance comparison against the total in TxtMoneda7 is only made for
            ' installment-mode documents.
            If RadioButton2.Checked = True Then

                If sentDebitosProveedores.ComparaSaldo(CLng((Val(TextBox8.Text.Trim))), TxtMoneda7.Text, EmpCodigo) = False Then
                    Mensaje("Este Comprobante no se puede eliminar porque ya tiene pagos aplicados", WinPopup1)
                    Exit Sub
                End If
            End If


            ' ISNULL makes the lookup return "0" when CONCOMPRAS has no row linked to this
            ' purchase; any other value means it was already posted to the purchase book.
            If sentFuncion.Descripcion_Tabla("ISNULL(CODCONCOMPRA,0)", "CONCOMPRAS", "CODCOMPRA", Val(TextBox8.Text), EmpCodigo) <> "0" Then

                Mensaje("Este comprobante no se puede eliminar porque ya fue generado en el Libro de Compras", WinPopup1)
                Exit Sub
            End If

            CodRelacion = CLng(Val(TextBox8.Text))
            If sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & CodRelacion & " ") > 0 Then
                Mensaje("Este Comprobante no se puede eliminar porque ya tiene pagos aplicados", WinPopup1)
                Exit Sub
            End If

            ' Follows the payment order number in TextBox13 to its ORDENPAGOCHEQUE debit, then to
            ' that debit's NUMBOLETA in DEBITOS and its entry in COMPRASCHEQUESEMITIDOS. It blocks
            ' deletion when a cheque number exists and no issued-cheque row is found.
            If sentFuncion.Maximo("CODAFECTADA", "ORDENPAGOCHEQUE WHERE NROORDEN = " & Val(TextBox13.Text) & " ") > 0 Then
                Dim coddebito As String = sentFuncion.Maximo("CODDEBITO", "ORDENPAGOCHEQUE WHERE NROORDEN = " & Val(TextBox13.Text) & "")
                Dim nroCheque As String = sentFuncion.Maximo("NUMBOLETA", "DEBITOS WHERE CODDEBITO = " & Val(coddebito) & "")
                Dim chequeDiferido As String = sentFuncion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = " & Val(coddebito) & "")
                If Not Val(nroCheque) = 0 And chequeDiferido = 0 Then
                    Mensaje("No se puede eliminar porque tiene aplicado el cheque Nº " & nroCheque & " ", WinPopup1)
                    Exit Sub
                End If
            End If
            ' The confirmation dialog is disposed in both outcomes.
            Dim frr As New frmMensaje
            frr.lblMensaje.Text = "Desea eliminar el Comprobante"
            frr.ShowDialog()
            If frr.DialogResult = DialogResult.Yes Then
            End If
            frr.Dispose()
        End If
    End Sub
#End Region
#Region " mdoBuscar "
    ''' <summary>
    ''' Fills the shared search settings (code, number, description and table) before opening
    ''' BuscarCodigo. Only an OK result stores the chosen code in Campo_clave_tablas.
    ''' </summary>
    Overloads Sub Buscar()
        Dim Campo, Valor As String
        Campo = Valor
        Dim Consulta As New BuscarCodigo
        CodigoBus = "CODCOMPRA"
        NumCodigoBus = "NUMCOMPRA"
        DescripcionBus = Campo
        NombretablaBus = "COMPRAS"
        Consulta.sentencia_where = ""
        Consulta.Text = "COMPRAS"
        Consulta.ShowDialog()
        If Consulta.DialogResult = DialogResult.OK Then
            Dim R_Busqueda As parametros = Consulta.ResultadoBusqueda
            Campo_clave_tablas = R_Busqueda.CodBuscar

        End If
        Consulta.Dispose()
    End Sub
    ''' <summary>
    ''' Searches purchases joined to their voucher type, supplier and branch, limited to ESTADO = 5.
    ''' The results list the number with the voucher description, the code, the date, the supplier
    ''' name, the branch and the processing date.
    ''' </summary>
    Public Sub BuscarXNumero()

        Buscar_Tabla("TIPOCOMPROBANTE TC, COMPRAS C, PROVEEDOR PR, SUCURSAL S",
                     "RTRIM(C.NUMCOMPRA)+'  '+RTRIM(TC.DESCOMPROBANTE)",
                     "C.CODCOMPRA",
                     "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)",
                     "Buscar Débitos",
                     "PR.CODPROVEEDOR = C.CODPROVEEDOR AND S.CODSUCURSAL = C.CODSUCURSAL AND TC.CODCOMPROBANTE = C.CODCOMPROBANTE AND  C.ESTADO = 5 AND  C.CODEMPRESA =  ",
                     "", "",
                     "RTRIM(PR.APELLIDO) + ' ' + RTRIM(PR.NOMBRE)", "Proveedor",
                     "S.DESSUCURSAL", "Sucursal",
                     "CONVERT(VARCHAR(10),C.FECHAPROCESO,103)", "Fecha de Proceso",
                     "", "", "")

        ' A nonzero key loads that document into TextBox8 and the bindings, then repeats the same
        ' installment reload as Cancelar: reset cuentacuota, reload, and size the spinner from the
        ' count.
        If Not CDbl(Campo_clave_tablas) = 0 Then
            TextBox8.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
            MakeTotalesCobranza()
            MonedaCotizacion()
            DgCuotas.DataBindings.Clear()
            cuentacuota = 0
            CargaFacturaCobrar()
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 1
                    TextBox22.Text = fechaPV
                Else
                    NumericUpDown1.Value = cuentacuota
                    TextBox22.Text = fechaPV
                End If

            End If
            ' The decimal format and totals are recomputed last, after the installment data for
            ' the found document has been loaded.
            DecimalMoneda()
            totales()
        End If
    End Sub
#End Region
End Class
End Namespace
