' Runs the order form's record cycle: preparing a new or edited order, validating and saving it,
' voiding or deleting it, and moving through saved orders. The caption of cmdGrabar acts as the
' mode flag: Nuevo sets "&Grabar" and Modificar sets "&GrabarMod.", and Grabar picks insert or
' update from it. The CargarDatos flag marks the navigation list as stale, and VerificarDatos
' reloads dsRecorrer and dtCodigo only while it is True. AsignarDataBinds fills the header
' controls from the current navigation row, then loads the detail grid.
Imports MetroFramework
Imports System.Math
Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

    Private Sub Nuevo()

        ' The order number can be typed for a new order, but Modificar disables it so an existing
        ' order keeps its number.
        TextBox4.Enabled = True

        limpiar()

        limpiarDetalle()

        ' The branch defaults to the session's SucCodigo: its number is shown, its code goes into
        ' Tag (which Grabar sends to insertar), and its description goes into Label31.
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        TextBox17.Tag = SucCodigo

        Label31.Text = SucDescripcion

        CargarPresupuestoConfig()

        ' A ModificaPrecio of zero makes TxtMoneda4 read-only, so the price cannot be edited. Any
        ' other value allows it.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' The date is only filled when empty, so a date already in the box survives the reset done
        ' by limpiar.
        If (TextBox5.Text = "") Then

            TextBox5.Text = funFecha()

        End If

        IvaPredeterminado()

        TxtMoneda17.Text = 0

        ' The discount percentage starts at 0 and can be edited only when CALCDESC is 1.
        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If

        txtFocus.Text = "agregarNuevoDetalle()"

        ' New orders always use voucher type "PED". If that type is not defined for the company,
        ' the type fields are cleared and focus stays there, so Grabar will later refuse to save
        ' without a valid Tag.
        If (sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)) Then

            TextBox3.Text = "PED"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

        Else

            Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " previsto para este movimiento!!")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox3.Focus()

        End If

        DeshabilitarBotones()

        cmdGrabar.Text = "&Grabar"

        ' Status 1 is what AsignarDataBinds shows as "Pendiente".
        TextBox8.Text = "1"

        TextBox3.Focus()

    End Sub

    Private Sub Modificar()

        ' A nonzero CODVENTAS means the order has already been turned into a sale. Label23 then
        ' holds the sale number that AsignarDataBinds set for statuses 4 and 5.
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") <> 0 Then

            Mensaje("Este Pedido no se puede modificar porque se encuentra aplicada a la " & Label23.Text & " !!")

        Else

            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "Realmente desea Modificar este Pedido ??"
            frmMsg.ShowDialog()

            If frmMsg.DialogResult = DialogResult.Yes Then

                ' Header, branch and navigation groups are locked while editing, and
                ' HabilitarBotones in Grabar or Cancelar unlocks them again.
                TextBox4.Enabled = False

                CargarPresupuestoConfig()

                limpiarDetalle()

                If ModificaPrecio = 0 Then
                    TxtMoneda4.ReadOnly = True
                Else
                    TxtMoneda4.ReadOnly = False
                End If

                IvaPredeterminado()

                If CALCDESC = 1 Then
                    TxtMoneda17.ReadOnly = False
                Else
                    TxtMoneda17.ReadOnly = True
                End If

                GroupBox2.Enabled = False

                GroupBox7.Enabled = False

                DeshabilitarBotones()

                ' Grabar reads this caption to call sentPresupuestoVenta.Modificar instead of
                ' insertar.
                cmdGrabar.Text = "&GrabarMod."

                ' Navigation only binds the client number and code. The client's type, price list,
                ' credit limit and due days are looked up again by NUMCLIENTE so that edited
                ' detail lines use the current client settings.
                tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

            End If

            frmMsg.Dispose()

        End If

    End Sub
    Private Sub Anular()

        If TextBox1.Text.Length > 0 Then
            ' The form's order code is converted to Long and used to find the sale linked to this
            ' order.
            Dim codigoVenta As Long = TextBox1.Text


            ' Any FACTURAAFECTADA row for the sale this order is applied to blocks voiding.
            If (sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & codigoVenta & " ") & " ") > 0) Then

                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")

            Else
                Dim frmMsgx As New frmMensaje
                frmMsgx.lblMensaje.Text = "Desea anular el Comprobante"
                frmMsgx.ShowDialog()

                If frmMsgx.DialogResult = Windows.Forms.DialogResult.Yes Then

                    ' On success the form is reset and the detail grid is bound again to the
                    ' detPresupuestoVentas table in myDataSet. CargarDatos is set so the next
                    ' Primero or Ultimo reloads the list.
                    If sentPresupuestoVenta.anular(TextBox1.Text, SucCodigo, detPresupuestoVentas, detCobranza) Then

                        Mensaje("Comprobante anulado correctamente")

                        CargarDatos = True

                        limpiar()

                        limpiarDetalle()
                        MakeDataStyle()

                        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")

                    Else

                        Mensaje("El registro no se ha anulado")

                    End If

                End If
                frmMsgx.Dispose()

            End If
        End If
    End Sub

    Private Sub Grabar()
        ' Checks run in a fixed order: branch, client, currency, both exchange rates (empty or
        ' zero), at least one detail line, and no unfinished line in TextBox9. Only the first
        ' failing check shows a message and takes focus.
        If (TextBox17.Text = "") Then
            Mensaje("Ingrese una Sucursal por favor...")
            TextBox17.Focus()
        ElseIf TextBox2.Tag = 0 Or TextBox2.Text = "" Then

            Mensaje("Ingrese un Cliente por favor...")
            TextBox2.Focus()

        ElseIf TextBox6.Tag = 0 Then

            Mensaje("Ingrese una Moneda por favor...")
            TextBox6.Focus()

        ElseIf TxtMoneda1.Text = "" Then

            Mensaje("Ingrese una Cotizacion por favor...")
            TxtMoneda1.Focus()


        ElseIf Val(TxtMoneda1.Text) = 0 Then

            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()

        ElseIf TxtMoneda2.Text = "" Then

            Mensaje("Ingrese una Cotizacion por favor...")
            TxtMoneda2.Focus()

        ElseIf Val(TxtMoneda2.Text) = 0 Then

            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()

        ElseIf detPresupuestoVentas.Rows.Count = 0 Then

            Mensaje("El Pedido número " & TextBox4.Text & " no contiene lineas de Detalle ")

        ElseIf TextBox9.Text <> "" Then

            Mensaje("No puede guardar este Pedido sin antes actualizar el detalle")
            TextBox9.Focus()

        Else

            ' Payment mode 1 (the mode that checks RadioButton2 in AsignarDataBinds) also needs a
            ' nonzero number of due days in TxtMoneda13.
            If TextBox13.Text = 1 Then
                If TxtMoneda13.Text.Length = 0 OrElse TxtMoneda13.Text = 0 Then
                    Mensaje("Ingrese Dias para el vencimiento por favor...")
                    TxtMoneda13.Focus()
                    Exit Sub
                End If

            End If


            ' More than 17 detail lines blocks saving only while EstadoDetalle is 0. Every
            ' navigation method resets it to 0.
            If detPresupuestoVentas.Rows.Count > 17 And EstadoDetalle = 0 Then
                MsgBox("Ha superado el lìmite de lineas: " & vbCrLf & "** 17 líneas de detalle " & vbCrLf & "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ventas")
                Exit Sub
            End If

            If cmdGrabar.Text = "&Grabar" Then

                ' insertar returns the new order code, which becomes TextBox1's text. A result of
                ' 0 means nothing was saved.
                TextBox1.Text = sentPresupuestoVenta.insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text,
                CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase,
                TextBox7.Tag, TextBox8.Text, TextBox11.Text, tipoPrecio, detPresupuestoVentas, detCobranza, TextBox13.Text, IpMaquina3, TextBox18.Tag, TxtMoneda13.TxtMonedaBase, canDecimales)

                If TextBox1.Text = 0 Then

                    Mensaje("El Pedido no se ha grabado, vuelva a intentarlo")
                    Exit Sub

                End If

                ' The stored number is read back because it can differ from the number typed in
                ' TextBox4. When it does, the user is shown the number actually used.
                numero = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox1.Text, EmpCodigo)

                If numero <> TextBox4.Text Then
                    'Obtener numero de comprobante
                    Mensaje("PEDIDO GRABADO CON NUMERO: " & numero)
                Else
                    Mensaje("Pedido grabado correctamente")
                End If

            End If

            ' This check runs after the insert branch. The insert leaves the caption unchanged, so
            ' only one of the two branches runs per call.
            If cmdGrabar.Text = "&GrabarMod." Then

                ' A failed update exits with the groups and buttons still locked, so the user can
                ' retry or cancel.
                If Not sentPresupuestoVenta.Modificar(TextBox1.Text, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text),
                    TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, TextBox8.Text,
                    TextBox11.Text, detPresupuestoVentas, TextBox13.Text, TextBox18.Tag, TxtMoneda13.TxtMonedaBase, canDecimales, UsuCodigo) Then
                    Mensaje("El presupuesto no se ha podido modificar, vuelva a intentarlo !!")
                    Exit Sub
                Else
                    Mensaje("Presupuesto Modificado correctamente")

                End If

            End If

            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            HabilitarBotones()
            cmdNuevo.Focus()

            ' CargarDatos stays True, so the next Primero or Ultimo reloads the list with the saved
            ' order.
            CargarDatos = True

            Dim localCod As Long
            Dim total As Long
            total = dtCodigo.Rows.Count

            ' Searches dtCodigo for the saved code so navigation lands on it. For example, with 5
            ' rows and the match in the third, the loop stops at localCod = 3 and Position becomes
            ' 2.
            For localCod = 1 To total
                If dtCodigo.Rows(localCod - 1).Item("codpresupuesto") = Val(TextBox1.Text) Then
                    Exit For
                End If
            Next localCod

            BindingContext(dsRecorrer, "Table").Position = localCod - 1

            ' Printing runs after every successful insert or update.
            ImprimirPresupuesto()

        End If

    End Sub

    Private Sub Cancelar()

        ' Cancel is refused while any detail entry field (TextBox9, TextBox10, TxtMoneda3) still
        ' holds an unsaved line.
        If TextBox9.Text <> "" Or TextBox10.Text <> "" Or TxtMoneda3.Text <> "" Then

            Mensaje("No puede cancelar esta acción sin antes actualizar el detalle")
            TextBox9.Focus()

        Else

            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
            ' No is preselected, so pressing Enter does not discard the order by accident.
            frmMsg.cmdNo.Select()
            frmMsg.ShowDialog()

            If frmMsg.DialogResult = DialogResult.Yes Then

                TextBox4.Enabled = True

                ' The detail table is emptied before limpiar and limpiarDetalle reset the
                ' controls. VerificarDatos then reloads the navigation list because CargarDatos
                ' was just set.
                detPresupuestoVentas.Clear()

                limpiar()

                limpiarDetalle()

                GroupBox2.Enabled = True

                GroupBox7.Enabled = True

                HabilitarBotones()

                CargarDatos = True

                VerificarDatos()

                cmdNuevo.Focus()

            End If

            frmMsg.Dispose()

        End If

    End Sub

    Private Sub Eliminar()

        Dim num As String

        ' The order number is fetched first, only so the refusal message can name it.
        num = sentFuncion.Maximo("NUMPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ")

        ' An order already applied to a sale (nonzero CODVENTAS) cannot be deleted, the same rule
        ' Modificar applies.
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") <> 0 Then

            Mensaje("El Pedido Nro. (" & num & ") no se puede eliminar porque ya fué aplicado a la " & Label23.Text & " ")

        Else

            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "Realmente desea eliminar el Pedido??"
            frmMsg.ShowDialog()

            If frmMsg.DialogResult = DialogResult.Yes Then

                If sentPresupuestoVenta.eliminar(Val(TextBox1.Text), SucCodigo) Then

                    Mensaje("Pedido eliminado correctamente")

                    limpiar()

                    CargarDatos = True

                    VerificarDatos()

                    limpiarDetalle()
                Else

                    Mensaje("El Pedido no se ha eliminado")

                End If

            End If

            frmMsg.Dispose()

        End If
        cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' First and last call VerificarDatos, so a list marked stale is reloaded before moving. Next
    ''' and previous only move within the rows already loaded.
    ''' </summary>
    Public Sub Primero()

        EstadoDetalle = 0

        VerificarDatos()

        BindingContext(dsRecorrer, "Table").Position = 0

        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Siguiente()

        EstadoDetalle = 0

        ' The binding manager keeps Position within the row range, and AsignarDataBinds then shows
        ' whichever row is current.
        BindingContext(dsRecorrer, "Table").Position += 1

        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Anterior()

        EstadoDetalle = 0

        BindingContext(dsRecorrer, "Table").Position -= 1

        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Ultimo()

        EstadoDetalle = 0

        VerificarDatos()

        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1

        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub VerificarDatos()

        If CargarDatos = True Then

            dsRecorrer.Clear()

            ' The data set is replaced with a fresh query keyed on the current code, and its table
            ' becomes dtCodigo, which Grabar searches to reposition after saving.
            dsRecorrer = sentPresupuestoVenta.DsRecorrerCodigo(EmpCodigo, tipoPrecio, TextBox1.Text)

            AsignarDataBinds(dsRecorrer)

            ' The flag is cleared so later calls skip the reload until a save, cancel, void or
            ' delete sets it again.
            CargarDatos = False

            dtCodigo = dsRecorrer.Tables("Table")

        End If

    End Sub
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

        ' Bindings left from the previous row are removed first; adding a second binding for the
        ' same property would fail.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextBox1 is bound to the navigation row first, so its text holds the current code used
        ' to query that order's full header.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))

        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()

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
        ' Currency decimals are applied right after the currency is bound, before the amount
        ' fields are bound.
        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))

        TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))

        Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))

        TextBox8.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENTAS"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))

        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))

        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))

        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))

        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))

        TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))

        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))


        TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMRUTA"))
        TextBox18.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODRUTA"))
        Label25.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESRUTA"))

        TxtMoneda13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DIASVENCIMIENTO"))

        ' Each binding copied the row's values into its control when it was added. Removing them
        ' now leaves those values in place, so editing the controls does not write back into the
        ' data sets.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box reparses its own text with TextoSQL, which is the form the save calls
        ' read from TxtMonedaBase.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)

        Label22.Text = ""
        Label23.Text = ""

        ' The status code maps to a label: 1 Pendiente, 2 Aceptado, 3 Rechazado, 4 Facturado, and
        ' 5 Facturado e Impreso. Only 4 and 5 look up the linked sale's number from CODVENTAS in
        ' TextBox8.Tag.
        If Val(TextBox8.Text.Trim) = 1 Then
            Label22.Text = "Pendiente"
            Label23.Text = ""
        End If

        If Val(TextBox8.Text.Trim) = 2 Then
            Label22.Text = "Aceptado"
            Label23.Text = ""
        End If

        If Val(TextBox8.Text.Trim) = 3 Then
            Label22.Text = "Rechazado"
            Label23.Text = ""
        End If

        If Val(TextBox8.Text.Trim) = 4 Then
            Label22.Text = "Facturado"
            Label23.Text = "VENTA Nº" & sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox8.Tag, EmpCodigo)
        End If

        If Val(TextBox8.Text.Trim) = 5 Then
            Label22.Text = "Facturado e Impreso"
            Label23.Text = "VENTA Nº" & sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox8.Tag, EmpCodigo)
        End If
        CargarDetalle()

        ' Payment mode 1 checks RadioButton2, and any other value checks RadioButton1.
        If Val(TextBox13.Text.Trim) = 1 Then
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
