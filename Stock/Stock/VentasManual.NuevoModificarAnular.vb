' Supports the manual sales entry form in three ways: it draws a selection frame around the
' focused control, prepares a blank sale with branch, document type, payment condition, currency
' and date defaults, and gates the modify and cancel actions. Nuevo resets the form and the
' cheque, card, credit note and payment tables, then runs the same Validated handlers the user
' triggers by leaving those fields. Modificar and Anular query related tables through
' sentFuncion.Maximo and stop at the first table that already references the sale. Anular also
' needs user level 1 and a Yes in frmMensaje before it calls sentVentas.Anular.
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports MetroFramework

Imports Funcion.Funcion
Imports SentVentas.Ventas

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

#Region "Movimiento de Linea Seleccionadora"

    ''' <summary>
    ''' Draws six thin controls as a bracket around control a, which is late-bound and must expose
    ''' Location, Width and Height. For a at (100,50) with width 80, Linea1 lands at x=98, y=25
    ''' (3x45), Linea2 at (98,69) with width 84, and Linea6 at (98,25) with width 64.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Brings the lines to the front before positioning them so they draw over the control they
        ' surround.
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

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45) 'Izquierba
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2) 'Derecha
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

#End Region

#Region "Funciones"

    Private Sub Nuevo()

        limpiar()
        limpiarDetalle()
        ' The string "NULL" means the branch has no owning branch, so the user's own branch is
        ' shown and stays editable; otherwise the owning branch is shown and the field is locked.
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            txtNumSucursal.Tag = SucCodigo
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursal.Tag = SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
        End If
        lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        End If
        ' Resolves the owning branch of the current branch to its number; when that lookup gives
        ' 0, the current branch's own number is used instead.
        codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        End If
        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)

        'tipo de documento y comprobante ini
        TextBox3.Text = "FAC"
        ' The Tag takes RANGOCOMPROBANTE from configuration row 1, and the Validated handler is
        ' then called with Nothing arguments to run the same follow-up as a user edit.
        TextBox3.Tag = funcion.Validar_Tabla("RANGOCOMPROBANTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox3_Validated(Nothing, Nothing)

        'tipo de documento y comprobante fin

        'condicion de pago ini
        TextBox24.Text = "1"
        ' Defaults to payment condition number 1 and stores its code in Tag for later use.
        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        TextBox24_Validated(Nothing, Nothing)
        'condicion de pago fin

        CargarVentasConfig()
        ' A ModificaPrecio of 0 stops the user from editing the price field.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' A date already in the field is kept; only an empty field takes the server date.
        If TextBox5.Text = "" Then
            TextBox5.Text = sentFuncion.FunFechaServidor
        End If
        IvaPredeterminado()
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        ' Estado 0 together with the "&Grabar" caption marks the form as entering a new sale.
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False

        ' Clears the payment tables so that no entries from a previous receipt carry into the new
        ' one.
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()

        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Binds the currency number, description and code to the row returned by Predeterminado, then
    ''' loads the exchange rate for that code.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsTempo_Moneda As New DataSet
            dsTempo_Moneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsTempo_Moneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsTempo_Moneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsTempo_Moneda, "Table.CODMONEDA"))
            ' Reads the code back from the bound Tag, so a missing row raises an exception here
            ' and skips MonedaCotizacion.
            codmoneda = CType(TextBox6.Tag, Long)

            MonedaCotizacion()
        Catch
        Finally
            ' Runs whether or not an exception was caught, so the message appears whenever no
            ' currency row got bound.
            If TextBox6.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub

    Private Sub Modificar()
        Dim CodVentas As Long

        ' CType raises an exception when TextBox1 does not hold a number.
        CodVentas = CType(TextBox1.Text, Long)
        ' A Maximo above 0 means FACTURAAFECTADA already holds rows for this sale.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & CodVentas & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim MsgThis As New frmMensaje
        MsgThis.lblMensaje.Text = "Desea modificar el Comprobante"
        MsgThis.ShowDialog()

        ' Only a Yes answer switches the save caption to "&GrabarMod.", which separates a
        ' modification save from a new one.
        If MsgThis.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&GrabarMod."
        End If
        MsgThis.Dispose()
    End Sub

    Private Sub Anular()
        Dim intcodventas As Long
        Dim Exist As Long

        ' Only user level 1 may cancel; every other level gets the permission error at the end.
        If UsuNivel = 1 Then
            If TextBox1.Text.Length > 0 Then
                ' An implicit conversion that raises an exception on non-numeric text, while the
                ' later checks use Val, which yields 0 instead.
                intcodventas = TextBox1.Text
                'Verifica si la venta tiene cobros aplicados
                Exist = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & intcodventas & " ")
                If Exist > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                    Exit Sub
                End If
                'Verifica si la venta tiene Asiento Generado
                Dim codmoviasiento As Long
                ' Each of these checks stops at the first dependency it finds, in this order:
                ' cobros, asiento, caja, libro de ventas, then devolución.
                codmoviasiento = sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
                If codmoviasiento > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Exit Sub
                End If
                'Verifica si la venta tiene Caja
                Dim codcaja As Long
                codcaja = sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
                If codcaja > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                    Exit Sub
                End If
                'verificar que no este en un libro de venta
                Dim codconventasgenera As Long
                ' A non-null CODCONVENTAS marks a sale that is already included in the sales book.
                codconventasgenera = sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ")
                If codconventasgenera > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                    Exit Sub
                End If

                ' An ESTADO of 1 means the sale is already cancelled, so no devolución check or
                ' confirmation follows.
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo) = 1 Then
                    Mensaje("Esta venta ya está anulada")

                Else
                    'Verifica si la venta no se haya aplicado Devolucion
                    Dim codDevolucion As Long
                    codDevolucion = sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
                    If codDevolucion > 0 Then
                        Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                        Exit Sub
                    End If

                    Dim MsgThis As New frmMensaje
                    MsgThis.lblMensaje.Text = "Desea anular el Comprobante"
                    MsgThis.ShowDialog()

                    If MsgThis.DialogResult = Windows.Forms.DialogResult.Yes Then

                        ' Passes the header fields, amounts in base currency and the detail and
                        ' collection tables; True means the cancellation succeeded.
                        If sentVentas.Anular(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, TextBox3.Tag, EmpCodigo, TextBox4.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, UsuCodigo, Nothing) Then
                            Mensaje("Comprobante anulado correctamente")
                            'Llamada para cargar datos
                            CargarDatos = True
                            limpiar()
                            limpiarDetalle()
                            MakeDataStyle()
                            dgDetalle.DataSource = myDataSet.tables("detVentas")
                        Else
                            Mensaje("El registro no se ha anulado")
                        End If

                    End If
                    ' Disposes the dialog on both the Yes and No paths.
                    MsgThis.Dispose()
                End If
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If
    End Sub

#End Region

End Class
End Namespace
