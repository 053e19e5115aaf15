' Drives the sales entry form through its new, modify and cancel modes. Nuevo clears the form and
' fills branch, user, voucher type, currency, date and payment defaults from lookup tables, then
' calls each field's Validated handler in turn so dependent fields load as if the user had typed
' them. Modificar and Anular first check other tables for rows that reference the sale number in
' TextBox1, and they act only after the user confirms through frmMensaje. MoverLinea draws an
' outline of six line controls around another control.
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The argument a is late-bound, so it needs Location, Width and Height at run time. For a at
    ''' (100,50) with width 80, Linea1 becomes (98,25,3,45), Linea2 (98,69,84,3), Linea4
    ''' (164,48,15,3), Linea5 (162,25,3,25) and Linea6 (98,25,64,3), which traces a tab-shaped
    ''' border rising 25 pixels above the control.
    ''' </summary>
    Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub
    'Nuevo, preparar un compr nuevo
    Private Sub Nuevo()
        TextBox2.ReadOnly = False
        limpiar() 'Este metodo limpia todos los controles del formulario 
        limpiarDetalle() 'Limpia las filas de detalle
        ' When SucCodigoPertenece holds the text "NULL", the user's own branch is loaded and the
        ' field is left as it was. Otherwise the assigned branch is loaded and locked.
        If Principal.SucCodigoPertenece = "NULL" Then 'buscamos la sucursal del form Principal
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigo
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
        End If
        lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
        ' If the assigned branch lookup yields 0, numSucursalPertenece falls back to the number of
        ' the current branch.
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        End If
        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)
        CargarVentasConfig() 'Esta funcion carga la configuracion predefinida del formulario 
        ' ModificaPrecio is read only after CargarVentasConfig has run. A value of 0 locks the
        ' price field, and any other value unlocks it.
        If ModificaPrecio = 0 Then TxtMoneda4.ReadOnly = True Else TxtMoneda4.ReadOnly = False
        ' The server date is written only when the date box is empty, so a date already typed
        ' there is kept.
        If TextBox5.Text = "" Then TextBox5.Text = sentFuncion.FunFechaServidor()
        IvaPredeterminado() 'Funcion que busca el indice del Iva predeterminado
        MonedaPredeterminada() 'Busca la moneda predeterminada 

        'Buscamos el codigo y descrip del tipo de compro. predeterminado
        TextBox3.Tag = Principal.funcion.Validar_Tabla("RANGOTICKET", "VENTASCONFIG", "CODCONFIG", "1 ", Principal.EmpCodigo)
        ' TextBox3.Tag first holds the RANGOTICKET value from config row 1. That value is used as
        ' a voucher code to fetch the number and description. The Tag is then rebuilt from that
        ' number so it holds the CODCOMPROBANTE that matches.
        TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo)
        Label20.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo)
        TextBox3.Tag = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)

        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0 'Es lo que hay que insertar en la columna ESTADO de la tabla VENTASCONFIG
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0 'INTERES

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"

        CheckBox1.Enabled = False 'Calendario de vto.
        Button2.Enabled = True 'tabla de cotizaciones 

        ' The cheque, card, credit note and payment method tables are emptied so the previous
        ' voucher's payments do not carry into the new one.
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()

        ' Each Validated handler is called directly with Nothing for sender and e, so these
        ' handlers must not use those arguments. They run in this order: voucher, currency,
        ' address, date, deposit, condition, price list, then TextBox20. Focus ends on TextBox9.
        TextBox3.Focus() 'Comprobante 0
        TextBox3_Validated(Nothing, Nothing)

        TextBox6.Focus() 'Moneda 0
        TextBox6_Validated(Nothing, Nothing)

        TextBox4.Focus() 'direccion
        TextBox4_Validated(Nothing, Nothing)

        TextBox5.Focus() 'fecha
        TextBox5_Validated(Nothing, Nothing)

        TextBox24.Focus() 'Deposito
        TextBox24.Text = "CON"
        TextBox24_Validated(Nothing, Nothing)

        TextBox2.Focus() 'condicion
        TextBox2.Text = "1" 'AL CONTADO
        TextBox2_Validated(Nothing, Nothing)

        ' Price list "01" is looked up by its own code, so listaprecio gets CODLISTA only if that
        ' row exists.
        listaprecio = sentFuncion.Descripcion_Tabla("CODLISTA", "TIPOLISTA", "CODLISTA", "01", Principal.EmpCodigo)
        TextBox21.Tag = listaprecio
        TextBox21_Validated(Nothing, Nothing)

        TextBox20.Text = "1"
        TextBox20_Validated(Nothing, Nothing)

        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Binds the currency number, description and code to table "Table" of the DataSet returned by
    ''' Predeterminado. codmoneda is then read from TextBox6.Tag. The empty Catch swallows any
    ''' error, and the Finally block still warns the user if no currency number ended up in
    ''' TextBox6.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    'Modificar un compr. de venta
    Private Sub Modificar()
        ' Assigning TextBox1 to a Long throws if the text is not numeric. Maximo returns the
        ' highest CODVENTA that matches the clause, so any value above 0 means a payment row
        ' exists for this sale.
        Dim prov As Long = TextBox1.Text
        Dim signo As Long = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & prov & " ")
        If signo > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        Else
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea modificar el Comprobante"
            msg.ShowDialog()
            ' Confirming only unlocks the buttons and the condition field and changes the save
            ' button caption. Nothing is written here.
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                TextBox2.ReadOnly = False
                cmdGrabar.Text = "&GrabarMod."
            End If
            msg.Dispose()
        End If
    End Sub
    'Anular un compr. de Venta
    Private Sub Anular()
        ' Only users at level 1 may cancel. The checks run in order and the first one that matches
        ' shows its message and stops. These checks cover payments applied, accounting entry, cash
        ' register, sales ledger, already cancelled (ESTADO = 1) and returns.
        If Principal.UsuNivel = 1 Then
            If TextBox1.Text.Length > 0 Then
                Dim prov As Long = TextBox1.Text
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & prov & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                ElseIf (sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ")) > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                ElseIf (sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)) = 1 Then
                    Mensaje("Esta venta ya está anulada")
                ElseIf (sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ")) > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                Else
                    Dim msg As New frmMensaje
                    msg.lblMensaje.Text = "Desea anular el Comprobante"
                    msg.ShowDialog()
                    If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                        ' The current lines, payments, branch, voucher, currency, amounts, date
                        ' and user on the form are passed to sentVentas.Anular. When it returns
                        ' True, CargarDatos is set and the form is cleared. The grid is then
                        ' restyled and rebound to the detVentas table.
                        If sentVentas.Anular(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, TextBox3.Tag, Principal.EmpCodigo, TextBox4.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo) Then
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
                    msg.Dispose()
                End If
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If
    End Sub

End Class
End Namespace
