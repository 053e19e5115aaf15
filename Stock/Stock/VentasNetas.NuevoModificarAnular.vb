' Handles the new, modify and cancel actions of a sales voucher form, and draws a frame of lines
' around a given control. Nuevo clears the header and detail, reloads branch, sales settings,
' default VAT and default currency, sets field locks from configuration, disables buttons and
' focuses the first entry box. Modificar and Anular both refuse a sale that already has rows in
' FACTURAAFECTADA. Anular also checks inventory dates and several dependent tables before asking
' for confirmation and calling sentVentas.Anular. Each action leaves Estado, the buttons and the
' cmdGrabar caption in its own state.
Option Compare Text

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ctl is late bound as Object, so Location, Width and Height are resolved at run time. The six
    ''' lines form an outline with a raised tab over the control's left part. Example: ctl at
    ''' (100,50), width 80, height 20 gives Linea1 at x 98 from y 25 to 70, Linea6 on top from x 98
    ''' to 162, Linea5 at x 162 going down to y 50, Linea4 from x 164 to 179 at y 48, Linea3 down
    ''' the right edge at x 179.
    ''' </summary>
    Sub MoverLinea(ByVal ctl As Object, ByVal Mostrar As Boolean)
        ' poner las lineas por delante del control
        Me.Linea1.BringToFront()
        Me.Linea2.BringToFront()
        Me.Linea3.BringToFront()
        Me.Linea4.BringToFront()
        Me.Linea5.BringToFront()
        Me.Linea6.BringToFront()

        'hacer visibles las lineas
        Me.Linea1.Visible = Mostrar
        Me.Linea2.Visible = Mostrar
        Me.Linea3.Visible = Mostrar
        Me.Linea4.Visible = Mostrar
        Me.Linea5.Visible = Mostrar
        Me.Linea6.Visible = Mostrar

        'mover la posicion de las lineas
        Me.Linea1.SetBounds(ctl.Location.X - 2, ctl.Location.Y - 25, 3, 45) 'VERTICAL
        ' The bottom edge is placed at Y+19, which fits a control about 20 pixels tall, and it is
        ' widened by 4 so it spans both side lines.
        Me.Linea2.SetBounds(ctl.Location.X - 2, ctl.Location.Y + 19, ctl.Width + 4, 3)
        Me.Linea3.SetBounds(ctl.Location.X + ctl.Width - 1, ctl.Location.Y - 2, 3, ctl.Height + 2) 'VERTICAL
        Me.Linea4.SetBounds(ctl.Location.X + ctl.Width - 16, ctl.Location.Y - 2, 15, 3)
        Me.Linea5.SetBounds(ctl.Location.X + ctl.Width - 18, ctl.Location.Y - 25, 3, 25)
        Me.Linea6.SetBounds(ctl.Location.X - 2, ctl.Location.Y - 25, ctl.Width - 16, 3)
    End Sub
    Private Sub Nuevo()
        TextBox20.ReadOnly = False
        TxtMoneda27.ReadOnly = True
        TextBox29.ReadOnly = True
        limpiar()
        limpiarDetalle()
        ' The branch number is shown, while the Tag keeps the branch code that Anular later passes
        ' to the inventory and cancel calls.
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.SucDescripcion
        CargarVentasConfig()

        ' A ModificaPrecio value of 0 locks the price field, and any other value lets the user
        ' edit it.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' The date is filled only when it is empty, so a date already entered survives a new
        ' voucher.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        IvaPredeterminado()
        MonedaPredeterminada()
        TxtMoneda17.Text = 0
        ' Only a CALCDESC value of 1 makes the discount field editable; it always starts at 0.
        If CDbl(Principal.CALCDESC) = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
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
        TextBox3.Focus()
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Dim objDs As New DataSet
            objDs = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            ' Bindings are cleared first, because adding a second binding for the same property of
            ' a control raises an error on repeated calls.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", objDs, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", objDs, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", objDs, "Table.CODMONEDA"))
            ' The currency code is read from Tag after binding, so it holds the bound row's
            ' CODMONEDA.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch
        Finally
            ' This runs whether or not the lookup threw, because the empty Catch hides errors. An
            ' empty number means no default currency was bound.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub Modificar()
        Dim venta As Long = CLng(TextBox1.Text)
        Dim Maximo As Long
        ' A positive maximum means at least one row in FACTURAAFECTADA references this sale.
        Maximo = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & venta & " ")

        If Maximo > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim msj As New frmMensaje
        msj.lblMensaje.Text = "Desea modificar el Comprobante"
        msj.ShowDialog()
        ' Only a Yes answer disables the buttons and switches the save caption to the modification
        ' mode.
        If msj.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        msj.Dispose()
    End Sub
    Private Sub Anular()
        If TextBox1.Text.Length > 0 Then

            Dim i As Integer

            ' The loop runs from 1 to Count and reads row i-1, so an empty detail skips it. The
            ' first product whose last inventory date is later than the voucher date stops the
            ' cancellation.
            For i = 1 To detVentas.Rows.Count
                ultimoinventario = ""
                ultimoinventario = sentFuncion.fechaUltimoInventario(CLng(detVentas.Rows(i - 1)("codproducto")), CLng(TextBox17.Tag))
                If ultimoinventario <> "" Then
                    If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                        Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(i - 1)("codigo") + "...!")
                        Exit Sub
                    End If
                End If
            Next

            Dim venta As Long = CLng(TextBox1.Text)
            Dim Maximo As Long
            Maximo = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & venta & " ")
            If Maximo > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Exit Sub
            End If
            ' The checks run in sequence and each one exits on a match, so the user sees only the
            ' first blocking reason.
            If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                Exit Sub
            End If

            If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado en el libro de ventas")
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
            ' A value of 1 in ESTADO is treated as an already cancelled sale.
            If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo, True) = 1 Then
                Mensaje("Esta venta ya está anulada")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "VENTASENTREGA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Primero debe eliminar la entrega de mercaderias de esta venta")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "REPARTODETALLE WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Primero debe eliminar el reparto de mercaderias de esta venta")
                Exit Sub
            End If
            If sentFuncion.Maximo("CODVENTA", "ORDENPREPARACION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Primero debe eliminar la orden de preparacion de esta venta")
                Exit Sub
            End If
            Dim msj As New frmMensaje
            msj.lblMensaje.Text = "Desea anular el Comprobante"
            msj.ShowDialog()
            If msj.DialogResult = DialogResult.Yes Then

                ' The header values, the detail table and the collection table are passed
                ' together. On success the form is cleared and the grid is rebound to the
                ' detVentas table.
                If sentVentas.Anular(TextBox1.Text, TextBox17.Tag, detVentas, detCobranza, TextBox3.Tag, Principal.EmpCodigo, TextBox4.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, _
                TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo) = True Then
                    Mensaje("Comprobante anulado correctamente")
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()
                    MakeDataStyleConColor()
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                Else
                    Mensaje("El registro no se ha anulado")
                End If
            End If
            ' The dialog is disposed whatever the answer was.
            msj.Dispose()
        End If
    End Sub

End Class
End Namespace
