' Handles the sales document form's life cycle: Nuevo resets the form to a blank document with
' branch, user, date, currency and document-type defaults. Modificar and Anular refuse to act when
' the sale already has payments, accounting entries, cash entries, ledger entries or returns, and
' ask for confirmation before going on. Grabar_ANTES runs a chain of guards covering header
' fields, stock, credit limit, installments, access and the vendor threshold. It then inserts or
' updates the sale, prints it and calls Nuevo again. The caption of cmdGrabar is the shared mode
' switch: "&Grabar" means insert and "&GrabarMod." means update, and Nuevo and Modificar are what
' set it.
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Clears the panels and detail first so the defaults filled in below are not overwritten by
    ''' the clearing routines.
    ''' </summary>
    Private Sub Nuevo()
        limpiarP4()
        limpiarP5()
        _ban = 0
        limpiar()
        limpiarDetalle()
        ' When SucCodigoPertenece is the literal text "NULL", the logged-in branch is used and
        ' stays editable. Otherwise the parent branch is shown and the field is locked.
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            txtNumSucursal.Tag = SucCodigo
        Else

            txtNumSucursal.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursal.Tag = SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
        End If
        ' The description is looked up by the branch number just written into txtNumSucursal, so
        ' it must follow the branch choice above.
        lblDescripSuc.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
        numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo) 'ESTO ES PARA QUE CUANDO DE DE ALTA UNA VENTA CARGUE EL NUM SUCURSAL PERTENECE
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo) 'AQUI	CARGARIAMOS EL NRO DE SUCURSAL QUE SE LOGEO SI ES MATRIZ
        End If
        ' numSucursalPertenece ends up as the number of the logged branch's CODSUCURSALPERTENECE.
        ' When that lookup yields 0, for example for a branch with no parent, it falls back to the
        ' logged branch's own number. This value is passed to insert and update.
        codSucursalPertenece = Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo) 'ESTO ES PARA QUE CUANDO DE DE ALTA UNA VENTA CARGUE EL NUM SUCURSAL PERTENECE
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo) 'AQUI	CARGARIAMOS EL NRO DE SUCURSAL QUE SE LOGEO SI ES MATRIZ
        End If
        Label50.Text = Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        CargarVentasConfig()
        ' Checked after CargarVentasConfig. A value of 0 locks the price field TxtMoneda4, and any
        ' other value unlocks it.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        'aqui cargo el campo fecha que viene del servidor. 08-08-12
        If TextBox5.Text = "" Then
            ' The server date is only filled in when the field is empty, so a date already present
            ' is kept.
            TextBox5.Text = FunFechaServidor()
        End If
        'aqui cargo el iva predeterminado con la funcion de IIva_Predeterminado
        IvaPredeterminado()
        'funcion que trae la moneda predeterminada
        MonedaPredeterminada()
        'funcion que trae el comprobante de ventas por defecto

        TextBox3.Text = "FAC"
        ' The default document type is "FAC". Its Tag holds the internal code, which Grabar_ANTES
        ' uses for the duplicate-number check and the insert.
        TextBox3.Tag = Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        ' TextBox13 starts at 0, and Grabar_ANTES treats only 1 as a credit sale, so a new
        ' document starts as non-credit. The "&Grabar" caption makes the next save an insert.
        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox24.Text = "4"
        RadioButton1.Checked = True

        ' Empties the payment tables so cheques, cards, credit notes and payment forms from the
        ' previous document are not passed to the next insert.
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()


        ' Focus finally rests on TextBox2, the client field that Grabar_ANTES checks first.
        TextBox3.Focus()
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Binds the currency fields to the first row of the "Table" table returned by Predeterminado.
    ''' Existing bindings are cleared first because adding a second binding for the same property
    ''' raises an error. Any exception is swallowed, and the Finally block warns whenever TextBox6
    ''' ended up empty, which covers both a failure and no default row.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim ds As New DataSet

            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' codmoneda is read from the Tag right after binding, and MonedaCotizacion runs only
            ' after it is set.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()

        Catch ex As Exception

        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Writes nothing. It blocks the change when FACTURAAFECTADA has a row for this sale;
    ''' otherwise, on a Yes answer, it switches the caption to "&amp;GrabarMod." so the next
    ''' Grabar_ANTES calls sentVentas.Modificar.
    ''' </summary>
    Private Sub Modificar()
        Dim codventa As Long
        codventa = CLng(TextBox1.Text)
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codventa & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim frmPregunta As New frmMensaje
        frmPregunta.lblMensaje.Text = "Desea modificar el Comprobante"
        frmPregunta.ShowDialog()
        If frmPregunta.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        ' The dialog is disposed whatever the answer was.
        frmPregunta.Dispose()

    End Sub

    ''' <summary>
    ''' Only users with UsuNivel 1 and a loaded sale can reach the checks. These run in order:
    ''' applied payments, accounting entry, cash entry, sales ledger (CODCONVENTAS not null),
    ''' already annulled (ESTADO 1) and return. The first one that matches shows its message and
    ''' exits before any confirmation is asked.
    ''' </summary>
    Private Sub Anular()
        Dim codventa As Long
        If UsuNivel = 1 Then
            If TextBox1.Text.Length > 0 Then
                codventa = CLng(TextBox1.Text)

                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codventa & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                    Exit Sub
                End If
                If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                    Exit Sub
                End If
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo) = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If
                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                End If

                Dim frmPregunta As New frmMensaje
                frmPregunta.lblMensaje.Text = "Desea anular el Comprobante"
                frmPregunta.ShowDialog()
                If frmPregunta.DialogResult = DialogResult.Yes Then

                    ' On success the form is cleared, dgDetalle is rebound to detVentas in
                    ' myDataSet, and CargarDatos is set to True.
                    If sentVentas.Anular(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, TextBox3.Tag, EmpCodigo, TextBox4.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, UsuCodigo) = True Then
                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyle()
                        dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                frmPregunta.Dispose()
            End If

        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If
    End Sub
    ''' <summary>
    ''' Each guard shows a message, usually moves focus to the offending field and exits. A Tag of 0
    ''' means no valid selection was made for that field.
    ''' </summary>
    Private Sub Grabar_ANTES()
        Dim cantidad As Decimal
        Dim z As Integer


        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        ' Val returns 0 for text that does not start with a number, so "abc" fails the same way as
        ' "0".
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub

        End If
        ' A document needs at least one detail line.
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        If TextBox24.Tag = 0 Then
            Mensaje("Ingrese una Condicion de pago")
            TextBox24.Focus()
            Exit Sub
        End If
        If TextBox21.Tag = 0 Then
            Mensaje("Ingrese una Lista de Precio")
            TextBox21.Focus()
            Exit Sub
        End If
        If TextBox23.Tag = 0 Then
            Mensaje("Ingrese un Repartidor")
            TextBox23.Focus()
            Exit Sub
        End If

        'por defecto no se puede grabar sin stock
        'control de stock
        For z = 0 To detVentas.Rows.Count - 1
            ' Checks each line against the branch stock. The first line where ValidarCantidad
            ' returns 0 stops the whole save, so no line is written.
            cantidad = ValidarCantidad(detVentas.Rows(z).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), detVentas.Rows(z).Item("CANTIDAD"))
            If cantidad = 0 Then
                MsgBox("El Producto " & detVentas.Rows(z).Item("CODIGO") & " " & detVentas.Rows(z).Item("DESCRIPCION") & vbCrLf & "no tiene stock suficiente para cubrir este pedido." & vbCrLf & "Esta factura no se procesará.", MsgBoxStyle.Information, "Verificación de Stock")
                Exit Sub

            End If
        Next

        'control de limite de credito. ajuste 08-08-12
        If TextBox13.Text = 1 Then
            Dim nn As Integer
            nn = 0

            autorizavenci = 0

            If ControlLimite = 1 Then
                Dim total As Decimal
                Dim tasa As Decimal

                total = 0
                tasa = TxtMoneda1.Text

                total = totalsaldo + totalcheques + (CDec(TxtMoneda12.Text) * tasa)

                If total > LimiteCredito Then
                    nn = 2
                End If
            End If

            ' Each case shows its message and aborts the save, while nn = 0 lets the save
            ' continue.
            Select Case nn
                Case 1
                    MessageBox.Show("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                    Exit Sub
                Case 2
                    MessageBox.Show("Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!")
                    Exit Sub
                Case 3
                    MessageBox.Show("Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!")
                    Exit Sub
            End Select

        End If

        TextBox22.Text = ""
        If TextBox13.Text = 1 Then


            ' A credit sale with no installments opens cuotas() and stops, so the user must press
            ' save again once the installments are entered.
            If detCobranza.Rows.Count = 0 Then
                cuotas()
                Exit Sub
            Else
                MakeTotalesCobranza2()
                ' Rejects when the installments do not add up to the document total.
                If CType(TxtMoneda14.Text, Decimal) <> CType(TxtMoneda12.Text, Decimal) Then

                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' For a non-credit sale the installment grid is bound to a freshly created DataSet
            ' that has no tables, which leaves the grid empty.
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If
        UsuarioVenta = UsuCodigo
        ' For Me.Tag 2 the save needs a True Tag from AccesoAutorizado and also a non-zero menu
        ' permission for "Ventas". Missing either one denies the save.
        If Me.Tag = 2 Then 'cuando es presupuesto,es aqui donde se verificara el acceso
            Dim accesorio As New AccesoAutorizado

            accesorio.ShowDialog()
            If accesorio.Tag = True Then

                ModuloCodigo = "Ventas"
                If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                    Exit Sub
                End If
                UsuarioVenta = UsuCodigo
            Else
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' Only for inserts. The condition on branch and document type travels inside the
            ' column argument, and a match on TextBox4 means that number already exists for that
            ' branch and type.
            If sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If
        ' VB evaluates And before Or, so the test reads as two groups: type "14" under 200000, or
        ' type "15" under 100000, each with a vendor other than "1". Example: type "14", total 150
        ' at rate 1000 gives 150000, which is below 200000, so ConfirmarVendedor runs. If sino is
        ' "SI", the vendor is switched to 1 and its commission is reloaded.
        If Me.Tag = 1 Then 'cuando es factura,es aqui donde se verificara el limite de factura de vendedores
            Dim montov As Decimal = 0
            Dim cotizav As Decimal
            cotizav = TxtMoneda1.Text
            montov = TxtMoneda12.Text
            montov = montov * cotizav
            If TextBox3.Text.Trim = "14" And montov < 200000 And TextBox7.Text.Trim <> "1" Or _
                TextBox3.Text.Trim = "15" And montov < 100000 And TextBox7.Text.Trim <> "1" Then
                ConfirmarVendedor()
                If sino = "SI" Then
                    TextBox7.Text = "1"
                    Label29.Text = ""
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    'veo si el codigo existe o no....
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox7.Focus()
                        Exit Sub
                    Else
                        Label29.Text = Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    End If
                End If
            End If
        End If

        ' The net-price discount is applied only when TxtMoneda27 has text. The commission average
        ' is computed next because promediocomision is passed to insert and update.
        If TxtMoneda27.Text.Length > 0 Then
            descuentaPrecioNeto()
        End If
        CalculaPromedioComision()

        If cmdGrabar.Text = "&Grabar" Then
            ' insertar returns the new CODVENTA into TextBox1, and 0 means nothing was saved.
            TextBox1.Text = sentVentas.insertar(TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, CLng(Val(lblPedido.Tag)), vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, CodCobrador, StockNegativo, Timbrado:=NroTimbrado, IVA_VENTAS:=IVA_VENTAS, IRE_VENTAS:=IRE_VENTAS, IRP_RSP_VENTAS:=IRP_RSP_VENTAS, NOIMPUTA_VENTAS:=NOIMPUTA_VENTAS, codPedido:="0", codpresupuesto:=0, entregado:=0, cuotas:="0")
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                ' The stored NUMVENTA is read back, and if it differs from the number the user
                ' typed, the user is shown the number actually assigned.
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                If numero <> TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
            End If
        End If
        'graba modificando
        If cmdGrabar.Text = "&GrabarMod." Then
            ' Modificar reports success as a Boolean and leaves TextBox1 unchanged.
            If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, 0) = True Then
                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
        End If
        ' Reached only after a successful insert or update. It re-enables the form, flags
        ' CargarDatos and runs the discount update.
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) = False Then
            Mensaje("Ha ocurrido un error al tratar de modificar")
        End If

        ' The authorization records for this machine, branch and user are cleared only when an
        ' overdue or limit authorization flag is 1.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
        'Imprimir comprobante
        ImprimirComprobante()
        ' Nuevo resets the caption to "&Grabar", so a save that follows a modification becomes an
        ' insert again.
        Nuevo()
    End Sub

End Class
End Namespace
