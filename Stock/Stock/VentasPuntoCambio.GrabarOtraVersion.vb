' Runs the point-of-sale voucher form: starting a blank voucher, saving it through
' sentVentasPunto.ModificaNroFactura, switching to modify mode, cancelling, annulling or deleting,
' and stepping through saved sales. Navigation works in two stages. VerificarDatos fetches the
' list of sale codes into dsRecorrer only while CargarDatos is True. AsignarDataBinds then reads
' the code at the current position, fetches that sale's full row into dsMoverVentasPunto and
' rebinds every control, followed by the detail, installment and payment data. Grabar, Cancelar
' and Eliminar set CargarDatos back to True, so the list is fetched again on the next refresh.
Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form for a new voucher and fills the branch number, code and description from the
    ''' session's SucCodigo, so the voucher always starts on the user's own branch.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Tag = SucCodigo
        Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        ' ModificaPrecio is read right after this call: zero makes the price box TxtMoneda4
        ' read-only, and any other value leaves it editable.
        CargarVentasPuntoConfig()
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' The date is filled only when empty, so a date already typed into TextBox5 survives a
        ' reset; PrimerVencimiento later needs TextBox5 to hold a valid date.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        ' Default IVA values are applied only when CALCIVA is exactly 1; AsignarDataBinds makes
        ' the same check when showing a saved sale.
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        MonedaPredeterminada()
        MonedaPredeterminadaCobro()
        TxtMoneda17.Text = 0
        TxtMoneda31.Text = 0
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        ' A new voucher starts with 0 in TextBox8, the box AsignarDataBinds binds to ESTADO.
        TextBox8.Text = 0
        Estado = 0
        ' TIPOVENTA starts at 1 in TextBox11 and MODALIDADPAGO at 0 in TextBox13; Grabar passes
        ' both boxes' text straight to ModificaNroFactura.
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Loads the currency ranked first by PRIORIDAD and binds its number, code and description to
    ''' TextBox6 and Label21. Existing bindings are cleared first because adding a second binding to
    ''' the same property throws.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim dsMonedaTmp1 As New DataSet
        Try
            dsMonedaTmp1 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsMonedaTmp1, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMonedaTmp1, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMonedaTmp1, "Table.CODMONEDA"))
            ' codmoneda is taken from the freshly bound Tag before MonedaCotizacion runs.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch

        Finally
            ' Finally also runs after an exception is swallowed, so a failed lookup and a missing
            ' default both end in this same message.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Modify mode only changes the save button caption to "&amp;GrabarMod." and disables the other
    ''' buttons; the write itself happens later in Grabar. Only applied payments in FACTURAAFECTADA
    ''' block it.
    ''' </summary>
    Private Sub Modificar()

        Dim codventa As Long
        ' TextBox1 must hold a number here: the implicit conversion to Long throws on empty or
        ' non-numeric text, unlike the Val calls used elsewhere.
        codventa = TextBox1.Text
        ' Maximo returning above zero means at least one FACTURAAFECTADA row exists for this sale.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codventa & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        Else
            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "Desea modificar el Comprobante"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                cmdGrabar.Text = "&GrabarMod."
            End If
            frmMensaje.Dispose()


            ' Focus returns to TextBox21 whether the user answered Yes or No.
            TextBox21.Focus()
        End If


    End Sub
    ''' <summary>
    ''' An empty TextBox1 does nothing. Otherwise the checks run in a fixed order: already annulled
    ''' (ESTADO returns 1), applied payments, accounting entry, cash entry, sales ledger. The first
    ''' one that matches shows its message and stops the rest.
    ''' </summary>
    Private Sub Anular()
        Dim codigo As Long
        If TextBox1.Text.Length > 0 Then
            codigo = TextBox1.Text
            If sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", codigo, EmpCodigo) = 1 Then
                Mensaje("Esta factura ya fue anulada")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
            Else
                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                Else
                    If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                    Else
                        ' Only ledger rows whose CODCONVENTAS is set count as the sale being in
                        ' the Libro de Ventas.
                        If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                            Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                        Else
                            Dim frmMensaje As New frmMensaje
                            frmMensaje.lblMensaje.Text = "Desea anular el Comprobante"
                            frmMensaje.ShowDialog()
                            frmMensaje.Dispose()

                        End If
                    End If
                End If
            End If


        End If

    End Sub
    ''' <summary>
    ''' Requires non-blank TextBox1 and TextBox2, then sends the whole form state, detail tables and
    ''' payment tables to ModificaNroFactura in one call; any non-zero return counts as saved.
    ''' </summary>
    Private Sub Grabar()
        Dim Result As Integer

        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un Código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If

        If sentVentasPunto.ModificaNroFactura(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, Val(codcompro), TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, Result, TextBox11.Text, detVentasPunto, detCobranza, TextBox13.Text, TextBox18.Text, IpMaquina, NumCaja, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, tipoprecio, TxtMoneda31.Text, CodEncargado, PorEncargado, PorVendedor, IpMaquinaSuc, IpMaquina, TxtMoneda12.TxtMonedaBase, TextBox21.Text, Val(TextBox1.Text), ActuaFactura, FctNueva1, Cont1111, TextBox34.Text, TextBox35.Text) <> 0 Then

            ' The string is compared numerically with 0, so a code of "0" skips reloading even
            ' after a successful save.
            If TextBox1.Text <> 0 Then
                Dim Codventa As Long
                Mensaje("El registro se grabado correctamente")
                ' CargarDatos is set so the next VerificarDatos refetches the sale list with this
                ' sale in it, while AsignarDataBindsBuscar shows the saved sale at once.
                CargarDatos = True
                Codventa = TextBox1.Text
                AsignarDataBindsBuscar(Codventa)
                TextBox21.Text = ""
                TextBox34.Text = ""
                TextBox35.Text = ""
                Label72.Text = ""
            End If
        Else
            Mensaje("El registro no se ha grabado")
        End If


    End Sub


    ''' <summary>
    ''' Turns diasVencimiento into installments and the first due date. With 90 days the quotient 3
    ''' is whole, so frecuencia becomes 30 and three installments are set. With 20 days (30 or
    ''' fewer), there is one due date 20 days out and no installments. A quotient with a fraction
    ''' left also falls back to one due date diasVencimiento days out and zero installments.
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
        ' The first due date is the sale date in TextBox5 plus frecuencia days; CDate throws if
        ' TextBox5 does not hold a date.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub
    Private Sub Cancelar()
        Dim frmMensaje As New frmMensaje
        frmMensaje.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' No is preselected so pressing Enter does not throw the voucher away.
        frmMensaje.cmdNo.Select()
        frmMensaje.ShowDialog()
        If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' Discounts are reset to zero before clearing; a failure here is only reported, and
            ' the form is cleared anyway.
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
            ' Setting CargarDatos before VerificarDatos forces a fresh sale list and shows its
            ' current row instead of the blank voucher.
            CargarDatos = True
            VerificarDatos()
            TextBox21.Focus()


        End If
        frmMensaje.Dispose()
        TextBox21.Focus()
    End Sub
    ''' <summary>
    ''' Same guard chain as Anular except there is no already-annulled stop. The ESTADO value is
    ''' read first and passed to eliminar, so an annulled sale can still be deleted.
    ''' </summary>
    Private Sub Eliminar()
        ' Val returns 0 for empty or non-numeric text instead of throwing, so every lookup here
        ' runs even without a loaded sale.
        EstadoAnulado = sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", Val(TextBox1.Text), EmpCodigo)
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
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
                        Dim frmMensaje As New frmMensaje
                        frmMensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
                        frmMensaje.ShowDialog()

                        If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                            If sentVentasPunto.eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentasPunto, detCobranza, Val(TextBox3.Tag), Label65.Text, Val(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Val(TextBox2.Tag), TxtMoneda12.TxtMonedaBase, TextBox5.Text, UsuCodigo, EmpCodigo, EstadoAnulado) Then
                                Mensaje("Registro eliminado correctamente")
                                ' After a successful delete the list is reloaded and the form
                                ' shows a current row from it, because VerificarDatos rebinds.
                                limpiar()
                                CargarDatos = True
                                VerificarDatos()
                                limpiarDetalle()
                            Else
                                Mensaje("El registro no se ha eliminado")
                            End If
                        End If
                        frmMensaje.Dispose()
                    End If
                End If
            End If
        End If
        ' Focus moves to the New button on every path, including refusals and a No answer.
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation method resets EstadoDetalle and refreshes the list before moving, so the
    ''' position applies to the current dsRecorrer.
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
        ' The binding manager clamps Position to the list bounds, so Siguiente on the last row and
        ' Anterior on the first simply redisplay that row.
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
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub


    ''' <summary>
    ''' Fetches the sale codes for the company, branch and user level only once per CargarDatos
    ''' flag, then keeps the table in dtcodigo.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            Me.dsRecorrer.Clear()
            Me.dsRecorrer = Me.sentVentasPunto.DsRecorrerCodigo(EmpCodigo, SucCodigo, UsuNivel)
            Me.AsignarDataBinds(Me.dsRecorrer)
            CargarDatos = False
            dtcodigo = Me.dsRecorrer.Tables("table")
        End If
    End Sub
    ''' <summary>
    ''' Old bindings are removed first because adding a second binding to the same property throws.
    ''' TextBox1 is bound before anything else because its value is the sale code that
    ''' DsRecorrerDescripcion reads to fetch the rest of the row.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        dsMoverVentasPunto.Dispose()
        dsMoverVentasPunto.Clear()
        dsMoverVentasPunto = sentVentasPunto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        Label65.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        TextBox37.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NROTIMBRADO"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCOMPROBANTE"))
        TextBox19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Label64.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        'codigo corresponde al numero de venta pero funciona como codigo en la pantalla
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        Label65.Text = TextBox4.Text
        'codigo corresponde al numero de venta pero funciona como codigo en la pantalla
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESMONEDA"))
        ' Decimal settings are applied after the currency is bound and before the amount boxes
        ' receive their values.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.PORCENTAJEDESCUENTO"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALEXENTA"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DIRENVIO"))


        CargarDetalle()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)
        CargarDetalle()
        ' cuentacuota is zeroed before CargaFacturaCobrar and read after it: a positive count
        ' selects RadioButton2, and zero selects RadioButton1.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        ' Payment forms, cheques, cards and credit notes are loaded before CalcularVuelto, which
        ' runs last.
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()
        ' GroupBox4 stays disabled while a saved sale is being shown.
        GroupBox4.Enabled = False
    End Sub


End Class
End Namespace
