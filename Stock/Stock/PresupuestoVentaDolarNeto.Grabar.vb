' Saves, cancels, deletes and browses sales quotes on this form. Grabar checks the header and
' detail in a fixed order, then inserts or modifies depending on the save button's caption, and
' finally prints and clears the form. Several yes/no dialogs hand their answer back through the
' shared field sino, which is read right after each one. Navigation reloads the list of quote
' codes only when CargarDatos is set, moves the binding position, and then AsignarDataBinds fills
' the controls from that quote's full record. Option Compare Text makes every string = and <> in
' this file ignore case, including the sino answers and the caption checks.
Option Compare Text

Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' List of quote codes that the four navigation methods walk through its "Table" binding
    ''' position; VerificarDatos replaces it whenever CargarDatos is True.
    ''' </summary>
    Private dsRecorrer As DataSet
    ''' <summary>
    ''' Full record of the quote currently shown; AsignarDataBinds replaces it on every move.
    ''' </summary>
    Private dsMoverPresupuestoVentas As DataSet
    ''' <summary>
    ''' Passed both to insertar and to DsRecorrerCodigo, so saving and browsing use the same value.
    ''' </summary>
    Private tipoPrecio As Integer
    ''' <summary>
    ''' Quote number actually stored, read back after an insert.
    ''' </summary>
    Private numero As String
    Private con As Integer
    ''' <summary>
    ''' Answer from the confirmation dialogs; Grabar treats "NO" or empty as a refusal after the
    ''' discount and cheque prompts, and anything but "SI" as a refusal for remission.
    ''' </summary>
    Private sino As String
    ''' <summary>
    ''' Result of the bounced-cheque lookup for the current client; a non-zero value triggers a
    ''' warning.
    ''' </summary>
    Private chequerechazado As String
    Private chequenodepositado As String
    ''' <summary>
    ''' Passed to insertar and DsRecorrerCodigo alongside tipoPrecio.
    ''' </summary>
    Private tipoventaneta As Integer

    Friend WithEvents cb_remision As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_Anticipo As System.Windows.Forms.CheckBox
    Friend WithEvents cbx_motivoPPerdido As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Each failing check shows a message and leaves before anything is written, so only the first
    ''' problem found is reported. Saving happens only in the final Else, after the line-count and
    ''' exempt-amount checks pass.
    ''' </summary>
    Private Sub Grabar()
        ' Sent to insertar; set to 1 only when the user confirms the remission prompt.
        Dim RemisionConPresupuesto As Integer = 0
        If TextBox3.Text = "" Then
            Mensaje("No existe este tipo de comprobante")
            Exit Sub
        ElseIf TextBox4.Text = "" Or TextBox3.Text = "" Then
            Mensaje("No se puede grabar el presupuesto sin numeración")
            Exit Sub
        ElseIf Integer.Parse(TextBox4.Text) = 0 Then
            Mensaje("No se puede grabar el presuesto con numeración cero")
            Exit Sub
        End If

        ' With remission ticked, any answer other than "SI" (trimmed and uppercased by the dialog
        ' helper) cancels the whole save.
        If cb_remision.Checked Then
            confirmarPresupuestoRemision()
            If sino = "SI" Then
                RemisionConPresupuesto = 1
            Else
                Exit Sub
            End If
        End If


        'VALIDACION DE DATOS DE CABECERA
        'Sucursal
        If TextBox17.Text = "" Then
            Mensaje("Ingrese una Sucursal por favor...")
            TextBox17.Focus()
            Exit Sub
            'Clientes
        ElseIf TextBox2.Tag = 0 Or TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente por favor...")
            TextBox2.Focus()
            Exit Sub
            'Moneda
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda por favor...")
            TextBox6.Focus()
            Exit Sub
            'Cotizacion
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
            'Cotizacion 2
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda17.Text) > 0 And Chk_Anticipo.Checked = True Then
            Mensaje("Una factura con anticipo no puede tener descuento...")
            TxtMoneda17.Focus()
            Exit Sub
            'VALIDACION DE DATOS DEL DETALLE
            'Datos del Detalle
        ElseIf (detPresupuestoVentas.Rows.Count = 0) Then
            Mensaje("El presupuesto número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        ElseIf (TextBox9.Text <> "") Then
            Mensaje("No puede guardar este presupuesto sin antes actualizar el detalle")
            TextBox9.Focus()
            Exit Sub

        ElseIf TxtMoneda17.Text <> "" AndAlso TxtMoneda17.Text > 50 Then
            confirmardescuento()
            If sino = "NO" Or sino = "" Then
                TxtMoneda17.Focus()
                Exit Sub
            End If
        End If

        'Validacion de Cantidad de Lineas en DatagridView
        If detPresupuestoVentas.Rows.Count > 20 And EstadoDetalle = 0 Then
            MsgBox("Ha superado el lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle " & vbCrLf & "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
        ElseIf TxtMoneda7.Text > 0 Then
            MsgBox("No está permitido ingresar valores exentos de IVA " & vbCrLf & "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
        Else
            'validacion de cheques rechazados 
            chequerechazado = sentFuncion.ChequeRechazado(TextBox2.Text, EmpCodigo)

            ' A refusal after the warning also clears the client, forcing a new client to be
            ' chosen before retrying.
            If chequerechazado <> 0 Then

                mensajecheque()

                If sino = "NO" Or sino = "" Then
                    TextBox2.Text = ""
                    TextBox2.Focus()
                    Exit Sub
                End If
            End If

            'validacion de cheques no depositados
            chequenodepositado = sentFuncion.ChequeNodepositado(TextBox2.Text, EmpCodigo)

            ' Same handling as bounced cheques, this time for cheques not yet deposited.
            If chequenodepositado <> 0 Then

                mensajechequeND()

                If sino = "NO" Or sino = "" Then


                    TextBox2.Text = ""
                    TextBox2.Focus()
                    Exit Sub
                End If
            End If
            ' Advance-payment flag sent to insertar as 0 or 1.
            Dim anticipo As Int16 = 0
            If Chk_Anticipo.Checked = True Then
                anticipo = 1
            End If
            ' The caption selects the mode: "&Grabar" inserts and "&GrabarMod." modifies.
            If Me.cmdGrabar.Text = "&Grabar" Then
                ' insertar returns the new quote code, which goes into TextBox1; a code of 0 is
                ' treated as a failed insert below.
                TextBox1.Text = sentPresupuestoVenta.insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, _
                                                         TextBox17.Tag, TextBox2.Tag, _
                                                         TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), _
                                                         TxtMoneda1.TxtMonedaBase, _
                                                         TxtMoneda2.TxtMonedaBase, _
                                                         TxtMoneda7.TxtMonedaBase, _
                                                         TxtMoneda8.Tag, _
                                                         TxtMoneda11.Tag, _
                                                         TxtMoneda10.TxtMonedaBase, _
                                                         TxtMoneda17.TxtMonedaBase, TextBox7.Tag, TextBox8.Text, TextBox11.Text, _
                                                         tipoPrecio, detPresupuestoVentas, detCobranza, TextBox13.Text, IpMaquina3, tipoventaneta, RemisionConPresupuesto, anticipo, predeterminado, TextBox3.Text)

                If CDbl(TextBox1.Text) = 0 Then
                    Mensaje("El presupuesto no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                Else
                    ' The stored number can differ from the one typed. If 120 was requested but
                    ' 121 was stored, the user is told the stored number.
                    numero = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox1.Text, EmpCodigo, True)
                    If numero <> TextBox4.Text Then
                        Mensaje("PRESUPUESTO GRABADO CON NUMERO: " & numero)
                    Else
                        Mensaje("Presupuesto grabado correctamente")
                    End If


                End If
            End If

            If Me.cmdGrabar.Text = "&GrabarMod." Then
                ' Modificar returns False on failure. The currency, exchange rates, branch, price
                ' type and sale type are not among its arguments. CLng throws if TextBox11 is not
                ' numeric.
                If sentPresupuestoVenta.Modificar(TextBox1.Text, TextBox2.Tag, TextBox3.Tag, _
                                                     TextBox4.Text, CDate(TextBox5.Text), TxtMoneda7.TxtMonedaBase, _
                                                         TxtMoneda8.Tag, _
                                                         TxtMoneda11.Tag, _
                                                         TxtMoneda10.TxtMonedaBase, _
                                                         TxtMoneda17.TxtMonedaBase, TextBox7.Tag, TextBox8.Text, CLng(TextBox11.Text), detPresupuestoVentas, TextBox13.Text) = False Then

                    Mensaje("El presupuesto no se ha podido modificar, vuelva a intentarlo !!")
                    Exit Sub

                Else
                    Mensaje("Presupuesto Modificado correctamente")
                End If

            End If

            ' CargarDatos makes the next VerificarDatos requery the list, so a newly inserted
            ' quote becomes reachable by navigation. The form is then printed and reset with
            ' Nuevo.
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            TextBox2.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ImprimirPresupuesto()
            Nuevo()
        End If

    End Sub
    ''' <summary>
    ''' Opens a modal yes/no form and stores whatever was typed in its TextBox19, trimmed and
    ''' uppercased, in sino.
    ''' </summary>
    Private Sub confirmarPresupuestoRemision()
        ' Cleared first so no answer from an earlier prompt can carry over.
        sino = ""
        Dim FrmSino As New frmMensajeSiNo
        FrmSino.TextBox19.Focus()
        FrmSino.Text = "Confirmación "
        FrmSino.Label35.Text = "DESEA REGISTRAR ESTE PRESUPUESTO PARA REMISION"
        FrmSino.Label1.Text = "DESEA CONTINUAR? "

        FrmSino.ShowDialog()


        ' Must be read before Dispose, while the dialog's controls still exist.
        sino = FrmSino.TextBox19.Text.Trim.ToUpper
        FrmSino.Dispose()
    End Sub

    ''' <summary>
    ''' Abandons the quote being entered, but only if no detail line is half-typed and the user
    ''' answers Yes. TextBox4 gets focus whichever way it ends.
    ''' </summary>
    Private Sub Cancelar()

        If TextBox9.Text <> "" Or TextBox10.Text <> "" Or TxtMoneda3.Text <> "" Then
            Mensaje("No puede cancelar esta acción sin antes actualizar el detalle")
            TextBox9.Focus()
            Exit Sub
        End If
        Dim FrmMsg = New frmMensaje
        FrmMsg.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        FrmMsg.cmdNo.Select()
        FrmMsg.ShowDialog()

        If FrmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            'Cancelar la carga de venta
            detPresupuestoVentas.Clear()
            limpiar()
            limpiarDetalle()
            'Rehabilita los gruops box
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
        FrmMsg.Dispose()
        TextBox4.Focus()
    End Sub

    ''' <summary>
    ''' A quote already applied to a sale, meaning its CODVENTAS is non-zero, cannot be deleted;
    ''' otherwise the user must confirm with Yes.
    ''' </summary>
    Private Sub Eliminar()
        Dim NumPresupuesto As String
        ' Maximo receives its table argument with a WHERE clause attached; Val turns the code text
        ' into a number, and empty text becomes 0.
        NumPresupuesto = sentFuncion.Maximo("NUMPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ")

        ' The same lookup runs again inside the message to show the linked sale code.
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") <> 0 Then
            Mensaje("El presupuesto Nro. (" & NumPresupuesto & ") no se puede eliminar porque ya fué aplicado a la venta Nro." & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " "))
        Else

            Dim FrmMsg = New frmMensaje
            FrmMsg.lblMensaje.Text = "Realmente desea eliminar el presupuesto??"
            FrmMsg.ShowDialog()

            If FrmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                'Eliminar 
                If sentPresupuestoVenta.eliminar(Val(TextBox1.Text), SucCodigo) = True Then
                    Mensaje("Presupuesto eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El presupuesto no se ha eliminado")
                End If

            End If
            FrmMsg.Dispose()

        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method resets EstadoDetalle to 0, reloads the list if flagged, moves the
    ''' binding position and rebinds. The binding manager keeps the position within range, so moving
    ''' past either end stays on the edge record.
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
        ' Count - 1 is the last row; on an empty list this is -1.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Requeries only when flagged, then clears the flag so repeated moves reuse the same list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentPresupuestoVenta.DsRecorrerCodigo(EmpCodigo, tipoPrecio, tipoventaneta)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox1 to the current list row to get the quote code, fetches that quote's full
    ''' record, binds every control to copy its values, and then removes all bindings. TextBox1 must
    ''' be bound before the fetch, which reads its text.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' Existing bindings must go first, because adding a second binding for the same property
        ' raises an error.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))

        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        ' Val of an empty code gives 0.
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))

        Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))
        Chk_Anticipo.DataBindings.Add(New Binding("Checked", dsMoverPresupuestoVentas, "Table.CONANTICIPO"))

        DecimalMoneda()
        DecimalCotizacion()


        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))

        'sucursal
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))

        'remision
        cb_remision.DataBindings.Add(New Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))

        ' Label23 shows the comprobante type number of the sale this quote was applied to,
        ' followed by that sale's number.
        Dim ventaAsociada As Long

        'Obtener la venta asociada a la factura
        ventaAsociada = sentFuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox1.Text.Trim), EmpCodigo, True)
        'Obtener el tipo de comprobante de la venta asociada a la factura
        Dim tipocomprobanteAsociado As Long
        tipocomprobanteAsociado = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", ventaAsociada, EmpCodigo, True)

        Label23.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobanteAsociado, EmpCodigo, True)
        Label23.Text = Label23.Text.Trim & " " & sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", ventaAsociada, EmpCodigo, True)

        ' With a row present, a non-zero lost-reason code selects that reason; otherwise the combo
        ' is left with no selection.
        If dsMoverPresupuestoVentas.Tables(0).Rows.Count > 0 Then
            If dsMoverPresupuestoVentas.Tables(0).Rows(0).Item("CODMOTIVOPRESUPUESTOPERDIDO") <> 0 Then
                cbx_motivoPPerdido.SelectedValue = dsMoverPresupuestoVentas.Tables(0).Rows(0).Item("CODMOTIVOPRESUPUESTOPERDIDO")
            Else
                cbx_motivoPPerdido.SelectedValue = 0
                cbx_motivoPPerdido.SelectedIndex = -1
            End If
        End If




        ' Removing the bindings leaves the copied values in the controls, so later edits do not
        ' write back into the dataset.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TxtMoneda9 and TxtMoneda12 got no binding above, so they are passed the text they
        ' already held.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        ' The detail grid is loaded only after the header controls hold this quote's values.
        CargarDetalle()

        ' A MODALIDADPAGO of 1 selects RadioButton2, and any other value selects RadioButton1.
        ' CDbl throws if the text is empty.
        If CDbl(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()

    End Sub

End Class
End Namespace
