' Draws a six-line frame around a given control and drives the new, modify and annul actions of a
' sales voucher form. Nuevo clears the form, resolves which branch the cashier works in, loads the
' default voucher type, payment condition, date, VAT and currency, and empties the payment detail
' tables. Modificar and Anular read the sale code from TextBox1 and both refuse to go on when
' FACTURAAFECTADA already holds collections for it. Anular adds further blocking checks, asks for
' confirmation and then calls sentVentas.Anular.
Imports System.Math

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

    ' Mover Linea
    Public Sub MoverLinea(a As Object, Mostrar As Boolean)
        ' The frame lines are raised above other controls before being shown or hidden, so they
        ' are not covered by the control they surround.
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

        ' Bounds are taken from a late-bound object, so any control with Location, Width and
        ' Height works. Example with a at (100,50), 80 wide and 20 high: Linea1 at (98,25) 3x45,
        ' Linea2 at (98,69) 84 wide, Linea3 at (179,48) 22 high, Linea4 at (164,48) 15 wide,
        ' Linea5 at (162,25) 25 high, Linea6 at (98,25) 64 wide.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45) 'arriba LA ALTURA ES EL TAMAÑO DEL BLOQUE MAS LA DISTANCIA DE LAS LINEAS
        Linea2.SetBounds(a.Location.X - 2, (a.Location.Y) + 19, (a.Width) + 4, 3)
        Linea3.SetBounds((a.Location.X + a.Width) - 1, a.Location.Y - 2, 3, a.Height + 2) 'CON ESO TOMO EL ALTO PARA FORMAR ESTA LINEA
        Linea4.SetBounds((a.Location.X + a.Width) - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds((a.Location.X + a.Width) - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, (a.Width) - 16, 3)
    End Sub


    ''***************************** FUNCIONES ********************************************************

    ''Nuevo
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()

        ' The literal text "NULL" marks a user with no parent branch. In that case the user's own
        ' branch is used and the box stays editable. Otherwise the parent branch is used and
        ' locked.
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigo
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigoPertenece
            txtNumSucursal.ReadOnly = True

            ' Looks up the highest parent branch of the user tied to the cashier of the current
            ' register. The result is 0 when there is none.
            Dim sucCodPertenece As Integer = sentFuncion.ExecuteScalar("select isnull(max(u.CODSUCURSALPERTENECE),0) SUCURSALPERTENECE
from cobrador c 
join caja ca
on ca.codcobrador=c.codcobrador
join usuario u
on c.usuario = u.codusuario
join sucursal s
on s.codsucursal = ca.CODSUCURSAL
where ca.NUMCAJA =" & Principal.NumCaja)
            ' A mismatch stops the new voucher: the form goes back to the last record and no
            ' defaults are loaded.
            If sucCodPertenece <> 0 Then
                If sucCodPertenece <> Principal.SucCodigoPertenece Then
                    Mensaje("El usuario perteneciente al cajero no tiene permisos para esta sucursal...")
                    Ultimo()
                    Exit Sub
                End If
            End If
        End If

        lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        End If

        ' The parent branch is read from the SUCURSAL row of the user's own branch. If its number
        ' resolves to 0, the own branch number is used instead.
        codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        End If

        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)
        TextBox3.Text = "AUI"
        ' The range is set in Tag before the Validated handler is called directly. The handler
        ' then runs as if the user had typed "AUI" and left the box.
        TextBox3.Tag = Principal.funcion.Validar_Tabla("RANGOCOMPROBANTE", "VENTASCONFIG", "CODCONFIG", "1", Principal.EmpCodigo)
        TextBox3_Validated(Nothing, Nothing)
        TextBox24.Text = "1"
        ' Payment condition number 1 is loaded the same way: its code goes to Tag and its
        ' description to Label43, and then its Validated handler runs.
        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
        Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", Me.TextBox24.Text, Principal.EmpCodigo)
        TextBox24_Validated(Nothing, Nothing)
        CargarVentasConfig()

            ' When ModificaPrecio is 0, the price field is read-only.
            If ModificaPrecio = 0 Then
                TxtMoneda4.ReadOnly = True
            Else
                TxtMoneda4.ReadOnly = False
            End If

            ' For "AUI" vouchers the date cannot be edited. An empty date is filled with the
            ' server date.
            If TextBox3.Text = "AUI" Then
                TextBox5.ReadOnly = True
            Else
                TextBox5.ReadOnly = False
            End If

            If TextBox5.Text = "" Then
                TextBox5.Text = sentFuncion.FunFechaServidor()
            End If

        IvaPredeterminado()
        MonedaPredeterminada()
        ' These boxes hold the routine names as plain text.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"

        ''CARGA DE IMPORTE VARIABLES
        TextBox8.Text = 0

        Estado = 0

        'Asignación de suc x default solo para prueba
        TextBox11.Text = 1

        'para asignar el tipo de cambio del producto
        TextBox13.Text = 0


        ''BOTONES
        DeshabilitarBotones()

        cmdGrabar.Text = "&Grabar"

        CheckBox1.Enabled = False

        ' Clears the cheque, card, credit note, collection form and deposit rows, so the payments
        ' of a previous voucher do not carry over.
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()

        dtDeposito.Rows.Clear()

        ''FOCO
        TextBox3.Focus()

    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ' The bindings read columns of the table named "Table" in the returned DataSet. The
            ' controls show its current row.
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            ' Old bindings are removed first, because binding the same property twice raises an
            ' error.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            ' The currency code is taken from the bound Tag before MonedaCotizacion runs.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()

        Catch : Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    '' modificar

    Private Sub Modificar()

        Dim existeCobro As Long = 0
        Dim codventa As Long = TextBox1.Text

        ' Maximo over FACTURAAFECTADA filtered by this sale gives a value above 0 only when at
        ' least one collection is applied to it.
        existeCobro = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codventa & " ")

        If existeCobro > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        Else
            Dim respuesta As New frmMensaje

            respuesta.lblMensaje.Text = "Desea modificar el Comprobante"
            respuesta.ShowDialog()

            ' Only a Yes answer unlocks editing. The save button caption changes to mark modify
            ' mode. The dialog is disposed whatever the answer.
            If respuesta.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                ''BOTONES
                DeshabilitarBotones()
                cmdGrabar.Text = "&GrabarMod."
            End If
            respuesta.Dispose()
        End If

    End Sub

    ''anular

    Private Sub Anular()

        ' Only users with level 1 may annul. Everyone else gets a critical message box.
        If Principal.UsuNivel = 1 Then

            ' An empty sale code makes Anular return without a message.
            If TextBox1.Text.Length > 0 Then

                Dim existeCobro As Long = 0
                Dim codventa As Long = TextBox1.Text

                existeCobro = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codventa & " ")

                If existeCobro > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                    Exit Sub
                End If

                'Control de Asiento_Movimiento generado
                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                    Exit Sub
                End If

                'confirma si la sentencia existe en el libro de ventas
                If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) &
                                      " And CODCONVENTAS Is NOT NULL ") > 0 Then

                    Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                    Exit Sub
                End If

                'confirma si la sentencia ya esta anulada
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If

                'verificamos si tiene devoluciones
                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                Else
                    Dim respuesta As New frmMensaje

                    respuesta.lblMensaje.Text = "Desea anular el Comprobante"
                    respuesta.ShowDialog()
                    If respuesta.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                        ' The header values and the detVentas and detCobranza detail tables are
                        ' passed together. Only a True result counts as success.
                        If sentVentas.Anular(CLng(Val(TextBox1.Text)), txtNumSucursal.Tag, detVentas, detCobranza, _
                                TextBox3.Tag, Principal.EmpCodigo, TextBox4.Text, TextBox6.Tag, _
                                TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, _
                                TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo, Nothing) = True Then
                            Mensaje("Comprobante anulado correctamente")
                            ' On success the form is cleared, the grid style is rebuilt and the
                            ' grid is bound back to the emptied detVentas table.
                            CargarDatos = True
                            limpiar()
                            limpiarDetalle()
                            MakeDataStyle()
                            dgDetalle.DataSource = myDataSet.tables("detVentas")
                        Else
                            Mensaje("El registro no se ha anulado")
                        End If
                    End If
                    respuesta.Dispose()
                End If
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
    End Sub

End Class
End Namespace
