' Drives the point-of-sale form's record lifecycle: starting a new sale, switching to edit mode,
' cancelling, deleting, sending the electronic voucher, printing tickets and moving between stored
' sales. Browsing works through two datasets: dsRecorrer holds the list of sale codes, and
' dsMoverVentasPunto holds the full header of the current one. VerificarDatos reloads the list
' only while CargarDatos is True, and AsignarDataBinds fills the form from the current list row.
' Cancelar and Eliminar set CargarDatos to True before calling VerificarDatos, so the list is
' rebuilt after records change. Edit and delete are blocked once a sale has later records such as
' applied collections.
Imports System.Data.SqlClient
Imports FnFE.FuncionFE

Imports FacturacionElectronica

Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        ' The branch number and description come from the logged-in branch (Principal.SucCodigo),
        ' so a new sale always starts in the current branch; its code is kept in the Tag for
        ' saving.
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr((stock.Principal.SucCodigo)), Principal.EmpCodigo)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), Principal.EmpCodigo)
        CargarVentasPuntoConfig()
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' This check runs after the ModificaPrecio one, so the final ReadOnly state of TxtMoneda4
        ' depends only on whether Me.Tag equals 3.
        If Me.Tag = 3 Then
            TxtMoneda4.ReadOnly = False
        Else
            TxtMoneda4.ReadOnly = True
        End If
        ' The sale date is only filled when empty, so a date already typed or left from before is
        ' kept.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        MonedaPredeterminada()
        MonedaPredeterminadaCobro()

        TxtMoneda17.Text = 0
        TxtMoneda31.Text = 0

        ' These two boxes receive routine names as plain text; the routines themselves are defined
        ' elsewhere in the form.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        Estado = 0
        ' Defaults for the new sale: TextBox11 is TIPOVENTA = 1 and TextBox13 is MODALIDADPAGO =
        ' 0, the same columns AsignarDataBinds binds when browsing.
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        ' The "&Grabar" caption marks a new sale; Modificar switches it to "&GrabarMod." for
        ' editing an existing one.
        Me.cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        txtCliente.Focus()

    End Sub

    Private Sub MonedaPredeterminada()
        Try

            Dim DsMonedaPred As DataSet
            DsMonedaPred = New DataSet
            ' Predeterminado returns the company's default currency row, using the PRIORIDAD
            ' column; its "Table" is bound below so the labels show the first row.
            DsMonedaPred = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", DsMonedaPred, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", DsMonedaPred, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", DsMonedaPred, "Table.CODMONEDA"))
            ' codmoneda is read from the Tag only after the binding has pushed CODMONEDA into it,
            ' so this line must stay after the Add calls.
            codmoneda = TextBox6.Tag
            ' MonedaCotizacion runs with codmoneda already set from the default currency.
            MonedaCotizacion()
        Catch
        Finally
            ' Finally runs both when no default row exists and when an exception was swallowed
            ' above, so the user is warned in either case if no currency number was bound.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub


    Private Sub Modificar()
        ' The sale code comes from the navigation-bound TextBox1, so Modificar acts on the sale
        ' currently shown.
        Dim CodVenta As Long = TextBox1.Text
        ' Verifica si ya tiene cobro aplicado la Venta a Modificar.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & CodVenta & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim msj As New frmMensaje
        msj.lblMensaje.Text = "Desea modificar el Comprobante"
        msj.ShowDialog()
        ' Only a Yes answer puts the form into edit mode; any other answer leaves the buttons and
        ' caption unchanged.
        If msj.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&GrabarMod."
        End If
        msj.Dispose()
    End Sub

    Private Function EnviarComprobanteElectronico(CodVenta As Long, CodSucursal As Short) As Boolean
        ' Only voucher types whose ELECTRONICO column is "1" are sent; the type is the one in
        ' TextBox3.Tag, not a parameter.
        If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo) = "1" Then 'Comprobante Electronico
            Dim oVentaDE As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.VentaDE(Principal.EmpCodigo)
            If FacturacionElectronica.Configuracion.config.Asincrono = 1 Then 'ASINCRONO
                ' The approved and received events are handled by this form, so results of the
                ' asynchronous run come back through those handlers.
                AddHandler oVentaDE.ProcesarDE.DocumentoElectronicoAprobado, AddressOf oVentaDE_DocumentoElectronicoAprobado
                AddHandler oVentaDE.ProcesarDE.DocumentoElectronicoRecibido, AddressOf oVentaDE_DocumentoElectronicoRecibido
                ' The asynchronous call takes a table of sale codes; here it holds a single row
                ' with this sale's CODVENTA.
                Dim dt As DataTable = makeDataTable("CODVENTA")
                dt.Rows.Add(CodVenta)
                ' The first three characters of the voucher number in TextBox4 are passed as
                ' codTipoNF.
                Dim codTipoNF = TextBox4.Text.Substring(0, 3)
                oVentaDE.ProcesarDocumentoElectronicoAsincrono(dt, codTipoNF, CInt(TextBox3.Tag), 0, True) '0 = PROD, true = informar en caso de error
            Else 'SINCRONO
                oVentaDE.ProcesarDocumentoElectronicoSincrono(CodVenta, True) 'true = informar en caso de error
            End If
        End If
        ' The result is True whether or not a document was sent, so callers cannot tell from it
        ' whether anything was processed.
        Return True

    End Function

    Public Sub ImprimirTicket2(cantidad As Integer)
        ' The printer name is cached in Principal.nomImpresora, so the lookup below runs only the
        ' first time or while it is still empty.
        If Principal.nomImpresora = "" Then
            Try
                ' Picks the highest sales voucher type number set up in DETPC for this branch and
                ' this machine's IP; single quotes in the IP are doubled to keep the SQL literal
                ' valid.
                numcompro = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                                      "WHERE CODSUCURSAL= " & TextBox17.Tag & " AND IP = '" & Replace(Principal.IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.VENTAS = 1 ")
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, Principal.EmpCodigo)
                ' A zero code means no matching voucher type was found, and the printer lookup is
                ' skipped.
                If codcompro <> 0 Then
                    dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina, Principal.EmpCodigo, TextBox17.Tag)
                    Try
                        ' If the reader returns several rows, the last one read sets the printer
                        ' name.
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        ' The reader is closed in Finally so it is released even when reading
                        ' fails.
                        dr.Close()
                    End Try
                End If
            Catch

            End Try
        End If
        ' Every lookup error above is swallowed, so an empty name here covers both "not
        ' configured" and "lookup failed".
        If Principal.nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")
            Exit Sub
        End If
        ' Prints one ticket per requested copy; a cantidad of zero or less prints nothing.
        For i = 1 To cantidad
            ImprimirTicketCambio(Principal.nomImpresora)
        Next
    End Sub

    Private Sub PrimerVencimiento() ' calculo del total de cuotas o cantidad de cuotas

        frecuencia = 0
        cantidadcuotas = 0
        ' Terms up to 30 days are a single due date with no installments: 20 days gives frecuencia
        ' 20 and cantidadcuotas 0.
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            ' An exact multiple of 30 becomes monthly installments: 90 days gives 3 installments
            ' with frecuencia 30.
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30

                cantidadcuotas = Int(cantidadcuotas)

            Else
                ' Terms over 30 days that are not a whole number of months fall back to a single
                ' due date at the full term.
                frecuencia = diasVencimiento

                cantidadcuotas = 0
            End If
        End If

        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is the sale date plus frecuencia, so 90 days from the sale date gives
        ' a first due date 30 days later; TextBox5 must hold a valid date or CDate throws.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

    Private Sub Cancelar()
        Dim msj As New frmMensaje()
        msj.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' No is preselected, so pressing Enter in the dialog does not cancel the sale.
        msj.cmdNo.Select()
        msj.ShowDialog()
        If msj.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' ModificarDescuento is called with two zero amounts for the sale in TextBox1, using
            ' the company, the user and the Tags of TextBox4 and TextBox5.
            Dim result As Boolean = sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag(), TextBox1.Text, TextBox5.Tag(), 0, 0, Principal.UsuCodigo)
            If result = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            ' The form is cleared and reset even when the call above failed; the failure only
            ' produces a message.
            detVentasPunto.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()


            ' Setting CargarDatos before VerificarDatos forces the navigation list to be reloaded
            ' from the database.
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
        msj.Dispose()
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub Eliminar()
        'Verifica si el VentasPunto fue eliminado(0), Anulado(1) o normal(no muestra ningun mensaje) para la marcacion 
        EstadoAnulado = sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", Val(TextBox1.Text), Principal.EmpCodigo)
        ' Verifica si ya tiene cobro aplicado la Venta a Eliminar.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            ' The checks run in a fixed order and only the first one that matches is reported; a
            ' sale passes on to confirmation only if none of them find a row.
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            'Si existe el asiento no se permite la eliminacion
        ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            ' Verifica si ya fue Ingresada la venta a la tabla de Caja para el cobro.
        ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
            ' Verifica si ya fue generado en el Libro de VentasPunto la Venta a Eliminar.
        ElseIf sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de VentasPunto")
        Else
            ' The electronic voucher check comes last and ends the routine at once, so an approved
            ' voucher is never offered for deletion.
            If sentFuncion.Maximo("CODVENTA", "VENTASDE WHERE CODVENTA = " & Val(TextBox1.Text) & " And ISNULL(ESTADOSET,'') = 'Aprobado' ") > 0 Then
                Mensaje("Esta venta electrónica no se puede eliminar porque ya fue aprobado en la SET")
                Exit Sub
            End If

            Dim msj As New frmMensaje
            msj.lblMensaje.Text = "Desea eliminar el Comprobante"
            msj.ShowDialog()
            If msj.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' Eliminar passes the state read at the start (EstadoAnulado) along with the
                ' loaded detail and collection tables. The list is reloaded only when the deletion
                ' succeeds.
                If (sentVentasPunto.eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentasPunto, detCobranza, Val(TextBox3.Tag), Label65.Text, Val(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Val(txtCliente.Tag), TxtMoneda12.TxtMonedaBase, TextBox5.Text, Principal.UsuCodigo, Principal.EmpCodigo, EstadoAnulado)) Then
                    Mensaje("Registro eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            msj.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub

    Public Sub Primero()
        ' Each navigation routine resets EstadoDetalle, refreshes the list if CargarDatos is set,
        ' moves the form's binding position on dsRecorrer and then rebinds all fields from the new
        ' current row.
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
        ' The last row is at Count - 1 of the binding manager for "Table" in dsRecorrer.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub VerificarDatos()

        ' When CargarDatos is False this does nothing, so navigation keeps using the list already
        ' loaded.
        If CargarDatos Then
            dsRecorrer.Clear()

            ' The list depends on company, branch, user level and cash-register branch, so its
            ' rows change with the logged-in user.
            dsRecorrer = sentVentasPunto.DsRecorrerCodigo(Principal.EmpCodigo, Principal.SucCodigo, Principal.UsuNivel, Principal.CodSucursalCaja)
            ' After the reload the form is rebound to the new list before CargarDatos is cleared.
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False

            'Se inicializa la tabla que guarda la id codventa. Se utiliza para cuando desde Ventas se hace doble clic en un asiento
            dtcodigo = dsRecorrer.Tables("table")

        End If
    End Sub

    Private Sub AsignarDataBinds(dslocal As DataSet)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 is bound through the form's BindingContext, so it shows the code at the
        ' position set just before this call; the header query below depends on that value.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        dsMoverVentasPunto.Dispose()
        dsMoverVentasPunto.Clear()

        ' Loads the full header of the sale whose code is now in TextBox1 into dsMoverVentasPunto,
        ' which all the following bindings read.
        dsMoverVentasPunto = sentVentasPunto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        txtCliente.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMCLIENTE"))
        txtCliente.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCLIENTE"))
        lblCliente.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCOMPROBANTE"))
        TextBox19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))

        Label64.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        ' Label65 gets a one-time copy of the voucher number instead of a binding, and Eliminar
        ' later passes it on.
        Label65.Text = TextBox4.Text
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESMONEDA"))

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
        TxtMoneda25.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.VUELTO"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DIRECCION"))
        TxtMoneda31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.GENTILEZA"))

        Dim lbl1 As Label
        ' A temporary label, parented to the form so it gets a binding context, is used only to
        ' read the row's "electronico" flag through its Tag.
        Dim lblComprobanteElectronico As New Label
        lblComprobanteElectronico.Enabled = True
        lblComprobanteElectronico.Parent = Me
        lblComprobanteElectronico.Visible = True
        lbl1 = lblComprobanteElectronico
        lbl1.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.electronico"))
        ' The electronic-status label is shown only when that flag equals 1.
        lblDatoComprobanteDE.Visible = (lbl1.Tag = 1)
        lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), FacturacionElectronica.VentaDE.getDatosTabla())

        lbl1.Dispose()

        ' Once all values are in the controls, the bindings are removed, so later edits do not
        ' write back into the datasets.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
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

        ' cuentacuota is reset before CargaFacturaCobrar so the count below reflects only this
        ' sale.
        cuentacuota = 0
        CargaFacturaCobrar()

        ' A sale with installments selects RadioButton2; a sale without them selects RadioButton1.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        ' The collection, check, card and credit note data are loaded before CalcularVuelto, which
        ' runs last so the change is worked out from them.
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()

        ' GroupBox4 is disabled while a stored sale is only being viewed.
        GroupBox4.Enabled = False

    End Sub

End Class
End Namespace
