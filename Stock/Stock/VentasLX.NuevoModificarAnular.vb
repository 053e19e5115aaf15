' Code for the sales invoice form that starts a new invoice, switches a saved one into modify
' mode, and annuls a saved one. Nuevo clears the form, resolves the branch, loads sales
' configuration and defaults, asks for access and for credit or cash, then checks the invoice
' number against the range allowed for this machine. Modificar and Anular look up the sale code
' held in TextBox1 in related tables and refuse when dependent records exist. Anular passes the
' header values and the detVentas and detCobranza data to sentVentas.Anular, then resets the form.
' MoverLinea draws a six-segment frame around a control.
Imports BD.Utilidad
Imports System.Data.SqlClient
Imports SentVentas.Ventas
Imports Funcion.Funcion
Imports SentColores.Colores
Imports Reportes.VentasR

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

    ''' <summary>
    ''' Draws a tab-shaped outline around ctrl. For ctrl at (100,50) with width 120, the left edge
    ''' is at x=98 from y=25 to 70, the top runs from x=98 to 202 at y=25, a step goes down at x=202
    ''' to y=50, a short top runs from x=204 to 219 at y=48, and the right edge is at x=219. The
    ''' bottom sits at Y+19 whatever the height. ctrl is late-bound, so it must expose Location,
    ''' Width and Height.
    ''' </summary>
    Public Sub MoverLinea(ByVal ctrl As Object, ByVal Mostrar As Boolean)
        ' The lines are brought to the front first so they paint over the controls they overlap.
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
        Linea1.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y - 25, 3, 45)
        Linea2.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y + 19, (ctrl.Width + 4), 3)
        Linea3.SetBounds(ctrl.Location.X + ctrl.Width - 1, ctrl.Location.Y - 2, 3, ctrl.Height + 2)
        Linea4.SetBounds(ctrl.Location.X + ctrl.Width - 16, ctrl.Location.Y - 2, 15, 3)
        Linea5.SetBounds(ctrl.Location.X + ctrl.Width - 18, ctrl.Location.Y - 25, 3, 25)
        Linea6.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y - 25, (ctrl.Width - 16), 3)
    End Sub

    Private Sub Nuevo()
        HabilitarCliente(True)

        limpiar()
        limpiarDetalle()

        ' The string "NULL" marks a branch with no parent branch. In that case the current branch
        ' is used and its number stays editable; otherwise the parent branch's number is shown and
        ' locked.
        If Principal.SucCodigoPertenece = "NULL" Then
            Me.txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            Me.txtNumSucursal.Tag = Principal.SucCodigo
        Else
            Me.txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
            Me.txtNumSucursal.Tag = Principal.SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
        End If

        Me.lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)

        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        End If

        ' The parent branch code is read from the current branch's SUCURSAL row. Its number
        ' replaces the value computed just above, and when that number is 0 the current branch's
        ' own number is used.
        codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo.ToString, "")
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
        If numSucursalPertenece = 0 Then numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)
        CargarVentasConfig() ' Trae configuracion de Ventas

        ' This check runs after CargarVentasConfig, so the price field lock follows the loaded
        ' configuration; a value of 0 makes the price read-only.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' The server date is filled in only when the field is empty, so a date already present is
        ' kept.
        If TextBox5.Text = "" Then TextBox5.Text = sentFuncion.FunFechaServidor()

        IvaPredeterminado()
        MonedaPredeterminada()

        TxtMoneda17.Text = 0
        ' When CALCDESC is 1, the discount is typed in TxtMoneda17 and TxtMoneda29 is locked;
        ' otherwise the roles are swapped.
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
            TxtMoneda29.ReadOnly = True
        Else
            TxtMoneda17.ReadOnly = True
            TxtMoneda29.ReadOnly = False
        End If
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        TextBox7.ReadOnly = True

        'Número de comprobante
        Me.TextBox3.Text = "FAC"
        ' The Validated handlers are called directly so the defaults FAC and 001 get the same
        ' handling as values the user typed and left.
        TextBox3_Validated(Nothing, Nothing)

        Me.TextBox23.Text = "001"
        TextBox23_Validated(Nothing, Nothing)

        Me.TextBox2.Text = "001"
        Me.TxtMoneda17.Text = "0"
        TextBox2.Focus()

        ' AccesoVentas is modal. A Tag of False closes this form and stops the setup; otherwise
        ' its text box supplies TextBox7.
        Me.AccesoVentas.ShowDialog()
        If AccesoVentas.Tag = False Then
            Me.Close()
            Exit Sub
        End If
        VerificarTipoVenta()

        TextBox7.Text = AccesoVentas.TextBox1.Text
        TextBox7_Validated(Nothing, Nothing)

        ' ULTIMO and RANGO2 are read for this machine IP, branch and voucher codcompro, with
        ' ISNULL turning nulls into 0. With ULTIMO 499 and RANGO2 500, 500 is not above 500 and
        ' the check passes. With ULTIMO 500, 501 exceeds the range and the warning is shown.
        Dim NumeroActual As Integer = CType(Principal.funcion.Descripcion_Tabla("ISNULL(ULTIMO,0)", "DETPC", " IP = " & Principal.IpMaquina & " AND CODSUCURSAL = " & Principal.SucCodigo & " and CODCOMPROBANTE", codcompro, Principal.EmpCodigo), Integer)
        Dim NumeroRango As Integer = CType(Principal.funcion.Descripcion_Tabla("ISNULL(RANGO2,0)", "DETPC", " IP = " & Principal.IpMaquina & " AND CODSUCURSAL = " & Principal.SucCodigo & " and CODCOMPROBANTE", codcompro, Principal.EmpCodigo), Integer)
        If NumeroActual + 1 > NumeroRango Then
            MsgBox("Supera el rango otorgado por la SET, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
            dispose()
        End If
        TextBox2.Focus()
        TextBox2.Select()
    End Sub

    ''' <summary>
    ''' Any result other than Yes counts as cash. Credit sets TextBox13 and recalculo to 1; cash
    ''' sets TextBox13 to 0 and recalculo to 2.
    ''' </summary>
    Private Sub VerificarTipoVenta()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "¿Esta factura será Crédito?"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            TextBox13.Text = 1
            recalculo = 1
        Else
            TextBox13.Text = 0
            recalculo = 2
        End If
        f.Dispose()

    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim DSET As New DataSet
            DSET = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Existing bindings are cleared first, because binding a property that is already
            ' bound throws an ArgumentException when this runs again.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", DSET, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", DSET, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", DSET, "Table.CODMONEDA"))
            ' codmoneda is taken from the bound Tag before MonedaCotizacion runs, so the exchange
            ' rate lookup sees the default currency.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch : Finally
            If TextBox6.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub

    Private Sub Modificar()
        Dim Origen As Int64
        ' Converting the TextBox1 text to Int64 throws when the field is empty or not numeric.
        Origen = TextBox1.Text
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Origen & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Desea modificar el Comprobante"
        f.ShowDialog()
        ' Only Yes changes anything: the buttons are disabled and the save caption changes to mark
        ' modify mode.
        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Only users with UsuNivel 1 may annul. The checks run in order: applied collections,
    ''' accounting entry, cash register, sales ledger, already annulled (ESTADO 1), and returns. The
    ''' first match shows its message and stops.
    ''' </summary>
    Private Sub Anular()
        If Principal.UsuNivel = 1 Then
            If TextBox1.Text.Length > 0 Then
                Dim Origen As Int64
                Origen = TextBox1.Text

                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Origen & " ") > 0 Then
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

                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo, "") = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                End If

                Dim f As New frmMensaje
                f.lblMensaje.Text = "Desea anular el Comprobante"
                f.ShowDialog()
                If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                    ' Money amounts are passed as their TxtMonedaBase values. On success the form
                    ' is cleared, MakeDataStyle runs, and the grid is rebound to the detVentas
                    ' table of myDataSet.
                    If sentVentas.Anular(CLng(Val(TextBox1.Text)), txtNumSucursal.Tag, detVentas, detCobranza, CType(TextBox3.Tag, Int64), Principal.EmpCodigo, TextBox4.Text, CLng(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, CLng(TextBox2.Tag), Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo, 0) Then
                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyle()
                        dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Else : Mensaje("El registro no se ha anulado")
                    End If
                End If
                f.Dispose()
            End If
        Else
            ' Users at any level other than 1 only see this permission message.
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If
    End Sub

End Class
End Namespace
