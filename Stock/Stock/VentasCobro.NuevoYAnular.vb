' Prepares the sales-and-collection form for a new sale, decides whether an existing sale may be
' modified, and voids a sale after a chain of database checks. Nuevo clears the form and fills in
' defaults: server date, branch, user, receipt type, client, price list, currency, tax and payment
' condition. It then calls several Validated handlers directly, so that the dependent fields are
' filled as if the user had typed the values. MonedaPredeterminada binds the currency box to a
' lookup dataset and then loads the exchange rate. Modificar and Anular both stop when the sale
' already has rows in FACTURAAFECTADA, and Anular runs further checks before handing the form's
' current values to sentVentas.Anular.
Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        DeshabilitarBotones()

        ' The server date is only filled in when the box is empty, so a date already typed
        ' survives a new sale.
        If TextBox5.Text = "" Then : TextBox5.Text = sentFuncion.FunFechaServidor() : End If

        ' When SucCodigoPertenece holds the text "NULL", the user's own branch is shown and the
        ' box stays editable. Otherwise the owning branch is shown and locked.
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigo
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
        End If
        ' The description is looked up by the number just placed in the box, so it follows
        ' whichever branch was chosen above.
        lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)

        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        End If

        ' The owning branch code is read from the current branch's SUCURSAL row. When that gives
        ' no number (0), numSucursalPertenece falls back to the current branch's own number.
        codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        End If

        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)

        ' The default receipt type comes from the VENTASCONFIG row with code "1". Tag keeps the
        ' internal code and Text keeps the visible number.
        TextBox3.Tag = Principal.funcion.Validar_Tabla("RANGOTICKET", "VENTASCONFIG", "CODCONFIG", "1", Principal.EmpCodigo)
        TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo)
        Label20.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo)
        cmdGrabar.Text = "&Grabar"

        ' These handlers are called with Nothing for sender and e to reuse their lookups on the
        ' defaults, so they must not dereference either argument.
        TextBox3_Validated(Nothing, Nothing)
        TextBox4_Validated(Nothing, Nothing)
        TextBox2.Tag = Principal.funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CODCONFIG", "1", Principal.EmpCodigo)
        TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
        Label19.Text = Principal.funcion.Descripcion_Tabla("NOMBRE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)

        TextBox7_Validated(Nothing, Nothing)
        TextBox21.Text = "01"
        ' listaprecio keeps the internal code of price list "01", which is the number placed in
        ' the box just above.
        listaprecio = sentFuncion.Descripcion_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, Principal.EmpCodigo)
        TextBox21_Validated(Nothing, Nothing)
        CargarVentasConfig()
        ' The price box is read-only when ModificaPrecio is 0 and editable for any other value.
        ' This check runs after CargarVentasConfig.
        If ModificaPrecio = 0 Then : TxtMoneda4.ReadOnly = True : Else : TxtMoneda4.ReadOnly = False : End If
        IvaPredeterminado()
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        DeshabilitarBotones()
        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0
        cmdGrabar.Text = "&Grabar"
        TextBox24.Text = "CON"
        ' The condition "CON" is looked up by number. If it is not found (Tag 0), the condition
        ' described as "CONTADO" is used instead. If that also gives 0, the tag stays 0.
        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
        If TextBox24.Tag = 0 Then
            condicioncontado = sentFuncion.Buscar_Contado("CODCONDICION", "CONDICIONPAGO", "DESCONDICION", "CONTADO", Principal.EmpCodigo)
            If condicioncontado <> 0 Then
                TextBox24.Tag = condicioncontado
                TextBox24.Text = sentFuncion.Descripcion_Tabla("NUMCONDICION", "CONDICIONPAGO", "CODCONDICION", TextBox24.Tag, Principal.EmpCodigo)
            End If
        End If

        TextBox24_Validated(Nothing, Nothing)
        CheckBox1.Enabled = False
        RadioButton1.Checked = True
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False

        ' The rows of the cheque, card, credit-note and payment-form tables are emptied, so
        ' nothing from the previous sale is carried over.
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()

        TextBox9.Focus()
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim dtsmoneda As New DataSet
            dtsmoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' The old bindings are removed first because Windows Forms throws when a second
            ' binding is added for the same property of a control.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            ' "Table.DESMONEDA" refers to the dataset's table named Table, and the binding shows
            ' its current row.
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsmoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsmoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtsmoneda, "Table.CODMONEDA"))
            TextBox6.ReadOnly = True
            ' codmoneda is read from the Tag just bound, before MonedaCotizacion runs.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then : Mensaje("No existe una moneda predeterminada, por favor ingrese una") : End If
        End Try

    End Sub

    Private Sub Modificar()
        Dim CodVenta As Long
        CodVenta = TextBox1.Text

        ' The table argument carries a WHERE clause built by concatenation. A result above 0 means
        ' the sale already has applied collections.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & CodVenta & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea modificar el Comprobante"
        msg.ShowDialog()

        ' Edit mode is entered only on Yes. The save caption changes to "&GrabarMod.", which
        ' differs from the "&Grabar" caption set by Nuevo.
        If msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        msg.Dispose()
    End Sub

    Private Sub Anular()
        ' Only users of level 1 may void. Every other level gets the permission message at the
        ' end.
        If Principal.UsuNivel = 1 Then
            If TextBox1.Text.Length > 0 Then
                Dim id As Long
                id = TextBox1.Text

                ' The checks run in a fixed order, and the first one that matches shows its
                ' message and exits. The order is: applied collections, accounting entry, cash
                ' register, sales ledger (CODCONVENTAS not null), already voided (ESTADO 1), and
                ' returns.
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & id & " ") > 0 Then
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

                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If


                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                End If

                Dim msg As New frmMensaje
                msg.lblMensaje.Text = "Desea anular el Comprobante"
                msg.ShowDialog()

                If msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    ' The void uses the values currently on the form: branch tag, detail tables,
                    ' receipt type, currency, base-currency amounts, date and client. These must
                    ' belong to the loaded sale.
                    If sentVentas.Anular(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, TextBox3.Tag, Principal.EmpCodigo, TextBox4.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo) Then
                        Mensaje("Comprobante anulado correctamente")
                        ' After a successful void, the form is cleared and the grid is rebound to
                        ' the emptied detVentas table.
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyle()
                        dgDetalle.DataSource = myDataSet.tables("detVentas")

                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                msg.Dispose()
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error de Permiso")
            Exit Sub
        End If
    End Sub



End Class
End Namespace
