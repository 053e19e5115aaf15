' Handles creating, modifying and annulling manual pharmacy sales on this form, plus a helper that
' draws a frame around a control. Nuevo clears the form and fills defaults: branch, user, voucher
' range, payment condition, currency, configuration and date. Modificar and Anular both take the
' sale code from TextBox1 and query related tables before doing anything. Anular hands the actual
' annulment to sentVentas.Anular. Many controls pair a visible number in Text with an internal
' code in Tag, and later steps read the Tag.
Imports MetroFramework
Imports Reportes
Imports Funcion
Imports BD
Imports SentVentas
Imports System.Drawing.Drawing2D

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as Object, so its members are late-bound; Anular reads its "detVentas" table to
    ''' rebind the detail grid.
    ''' </summary>
    Dim myDataSet As Object

    ''' <summary>
    ''' objeto is late-bound and must expose Location, Width and Height. For a control at (100,50)
    ''' with width 80, Linea1 lands at x=98, y=25 (3×45), Linea2 at y=69 spans 84 wide, Linea5 at
    ''' x=162, and Linea6 runs from x=98 for 64 pixels along y=25.
    ''' </summary>
    Public Sub MoverLinea(ByVal objeto As Object, ByVal Mostrar As Boolean)
        ' The lines are brought in front so they draw over neighbouring controls; Mostrar only
        ' toggles visibility, and the bounds are updated in both cases.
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


        Linea1.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(objeto.Location.X - 2, objeto.Location.Y + 19, objeto.Width + 4, 3)
        Linea3.SetBounds(objeto.Location.X + objeto.Width - 1, objeto.Location.Y - 2, 3, objeto.Height + 2)
        Linea4.SetBounds(objeto.Location.X + objeto.Width - 16, objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(objeto.Location.X + objeto.Width - 18, objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, objeto.Width - 16, 3)
    End Sub

    Private Sub Nuevo()

        limpiar()
        limpiarDetalle()



        ' The string "NULL" means no owning branch: the session branch is used and stays editable.
        ' Otherwise the owning branch is shown read-only.
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            txtNumSucursal.Tag = SucCodigo
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursal.Tag = SucCodigoPertenece
            txtNumSucursal.ReadOnly = True

            Dim CodSucursalPertAuxiliar As Integer

            'Se agrego esta condicion para validar al empleado pertenezca a la sucursal que le corresponde
            CodSucursalPertAuxiliar = sentFuncion.ExecuteScalar("select isnull(max(u.CODSUCURSALPERTENECE),0) SUCURSALPERTENECE
from cobrador c 
join caja ca
on ca.codcobrador=c.codcobrador
join usuario u
on c.usuario = u.codusuario
join sucursal s
on s.codsucursal = ca.CODSUCURSAL
where ca.NUMCAJA =" & NumCaja)
            ' A result of 0 means no owning branch was found, which is allowed. Only a different
            ' nonzero branch aborts, calling Ultimo and skipping the rest of the setup.
            If CodSucursalPertAuxiliar <> 0 Then
                If CodSucursalPertAuxiliar <> SucCodigoPertenece Then
                    Mensaje("El usuario perteneciente al cajero no tiene permisos para esta sucursal...")
                    Ultimo()
                    Exit Sub
                End If
            End If
        End If


        ' The description is looked up by the number shown in the box, not by the code in its Tag.
        lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)

        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)

        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        End If

        ' The branch that the session branch belongs to is read from SUCURSAL, and its number
        ' becomes numSucursalPertenece. When that lookup yields 0, the session branch's own number
        ' is used instead.
        codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo)
        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        End If


        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)


        ' Tag is filled before the Validated handler is called directly with Nothing arguments, so
        ' the handler sees both the range text and its configured value.
        TextBox3.Text = "AUI"  'RANGO DE COMPROBANTE
        TextBox3.Tag = funcion.Validar_Tabla("RANGOCOMPROBANTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox3_Validated(Nothing, Nothing)
        ' Payment condition number 1 is the default; its code goes to Tag and its description to
        ' Label43.
        TextBox24.Text = "1"
        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        TextBox24_Validated(Nothing, Nothing)


        CargarVentasConfig()

        ' ModificaPrecio is checked only after CargarVentasConfig has run: 0 locks the price box,
        ' and any other value unlocks it.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If


        ' The server date is filled in only when the box is empty, so a date already present is
        ' kept.
        If TextBox5.Text = "" Then
            TextBox5.Text = sentFuncion.FunFechaServidor
        End If
        IvaPredeterminado()
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0

        DeshabilitarBotones()
        ' Modificar sets "&GrabarMod." instead, so the caption differs between new and modify
        ' mode.
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False

        ' The payment tables are emptied so a new sale starts with no cheques, cards, credit
        ' notes, payment forms or deposits.
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()
        dtDeposito.Rows.Clear()
        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Binds the default currency row to TextBox6 and Label21, storing the code in Tag. Any
    ''' exception is swallowed, and Finally always warns when no currency number ended up in
    ''' TextBox6.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try

            Dim dsmoneda As New DataSet

            dsmoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because adding a second binding to an already bound
            ' property throws on a repeat call.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsmoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsmoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.CODMONEDA"))
            ' If Tag cannot convert to Long, the exception skips MonedaCotizacion and control goes
            ' straight to Finally.
            codmoneda = CType(TextBox6.Tag, Long)
            MonedaCotizacion()

        Catch

        Finally
            If TextBox6.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try

    End Sub
    ''' <summary>
    ''' TextBox1 holds the sale code. Any FACTURAAFECTADA row for it (Maximo &gt; 0) blocks the
    ''' change. Only a Yes answer switches the form into modify mode; any other answer leaves it
    ''' unchanged.
    ''' </summary>
    Private Sub Modificar()
        Dim acumulador As Long
        acumulador = TextBox1.Text
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & acumulador & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim myMsgBox As New frmMensaje
        myMsgBox.lblMensaje.Text = "Desea modificar el Comprobante"

        myMsgBox.ShowDialog()
        If myMsgBox.DialogResult = MsgBoxResult.Yes Then

            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."

        End If
        myMsgBox.Dispose()

    End Sub

    Private Sub Anular()
        ' Checks run in a fixed order, and the first one that matches shows its message and exits.
        ' For example, a sale already entered in Caja but with no accounting entry stops at the
        ' CAJAFACTURASCOBRADAS check.
        If UsuNivel = 1 Then  'La única persona acreditada para hacer anulaciones es el Administrador del sistema.

            ' With no sale code loaded, nothing happens and no message is shown.
            If TextBox1.Text.Length > 0 Then
                Dim acumulador As Long
                acumulador = TextBox1.Text
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & acumulador & " ") > 0 Then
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
                ' ESTADO = 1 is treated as already annulled.
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo) = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                End If


                Dim myMsgBox As New frmMensaje
                myMsgBox.lblMensaje.Text = "Desea anular el Comprobante"
                myMsgBox.ShowDialog()
                If myMsgBox.DialogResult = MsgBoxResult.Yes Then


                    ' Header values come from the controls, mostly their Tags, along with the
                    ' detVentas and detCobranza tables. Only a True result resets the form:
                    ' CargarDatos is set, the form is cleared, and the grid is restyled and
                    ' rebound.
                    If sentVentas.Anular(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, TextBox3.Tag, EmpCodigo, TextBox4.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, UsuCodigo, Nothing) = True Then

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
                ' The dialog is disposed whatever the answer was.
                myMsgBox.Dispose()

            End If

        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
    End Sub

End Class
End Namespace
