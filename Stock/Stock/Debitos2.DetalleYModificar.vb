' Manages the detail lines of a sale voucher on this form, along with the header actions for
' starting a new voucher, editing it and voiding it. Line entry runs from the input boxes through
' agregarDetalle, which validates quantity and price, calls MakeDataSet(0), rebuilds the grid
' style and moves the grid cursor. CargarLinea works the other way: it copies the row at the
' 1-based Linea back into the inputs and sets EstadoDetalle to 2. The txtFocus box carries a
' keyword in its Text, and its GotFocus handler reads that keyword to decide whether to commit a
' line, open a blank one or keep the current entry. Nuevo resets the shared tables and controls,
' while Anular runs a chain of database checks before it asks for confirmation and calls
' sentVentas.Anular.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one table style for the "detVentas" table so the grid shows these nine columns in
    ''' this order. All widths are fixed except Descripcion, which takes the spare width when the
    ''' form is maximized.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle
        ' The style only applies if this name matches the DataTable that agregarDetalle and Anular
        ' bind to dgDetalle.
        ts1.MappingName = "detVentas"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False
        Dim CStyle0 As DataGridTextBoxColumn
        CStyle0 = New DataGridTextBoxColumn
        CStyle0.MappingName = "Lin" 'MODO 0
        CStyle0.HeaderText = ""
        CStyle0.Width = 25
        Ts1.GridColumnStyles.Add(CStyle0)

        Dim CStyle1 As DataGridTextBoxColumn
        CStyle1 = New DataGridTextBoxColumn
        CStyle1.MappingName = "Codigo" 'MODO 1
        CStyle1.HeaderText = "Codigo"
        CStyle1.Width = 100
        Ts1.GridColumnStyles.Add(CStyle1)

        If Me.WindowState = FormWindowState.Maximized Then
            Dim CStyle2 As DataGridTextBoxColumn
            CStyle2 = New DataGridTextBoxColumn
            CStyle2.MappingName = "Descripcion" 'MODO 2
            CStyle2.HeaderText = "Descripción"
            ' Gives the description column whatever the form width leaves after 770 pixels, so a
            ' form 1280 pixels wide gets a 510-pixel column.
            CStyle2.Width = Me.Width - 770
            Ts1.GridColumnStyles.Add(CStyle2)
        Else
            Dim CStyle2 As DataGridTextBoxColumn
            CStyle2 = New DataGridTextBoxColumn
            CStyle2.MappingName = "Descripcion" 'MODO 2
            CStyle2.HeaderText = "Descripción"
            CStyle2.Width = 200
            Ts1.GridColumnStyles.Add(CStyle2)
        End If

        Dim CStyle3 As DataGridTextBoxColumn
        CStyle3 = New DataGridTextBoxColumn
        CStyle3.MappingName = "Cantidad" 'MODO 0
        CStyle3.HeaderText = "Cantidad"
        CStyle3.Width = 70
        Ts1.GridColumnStyles.Add(CStyle3)

        Dim CStyle11 As DataGridTextBoxColumn
        CStyle11 = New DataGridTextBoxColumn
        CStyle11.MappingName = "DescuentoLinea" 'MODO 0
        CStyle11.HeaderText = "Desc.(%)"
        CStyle11.Width = 70
        Ts1.GridColumnStyles.Add(CStyle11)

        Dim CStyle12 As DataGridTextBoxColumn
        CStyle12 = New DataGridTextBoxColumn
        CStyle12.MappingName = "Porcencomi" 'MODO 0
        CStyle12.HeaderText = "Comis.(%)"
        CStyle12.Width = 70
        Ts1.GridColumnStyles.Add(CStyle12)

        Dim tsFechaV As DataGridTextBoxColumn
        tsFechaV = New DataGridTextBoxColumn
        tsFechaV.MappingName = "Precioventabruto"
        tsFechaV.HeaderText = "Precio"
        tsFechaV.Width = 80
        Ts1.GridColumnStyles.Add(tsFechaV)


        Dim tsTotal As DataGridTextBoxColumn
        tsTotal = New DataGridTextBoxColumn
        tsTotal.MappingName = "Exenta"
        tsTotal.HeaderText = "Exenta"
        tsTotal.Width = 90
        Ts1.GridColumnStyles.Add(tsTotal)


        Dim tsTotal2 As DataGridTextBoxColumn
        tsTotal2 = New DataGridTextBoxColumn
        tsTotal2.MappingName = "Gravada"
        tsTotal2.HeaderText = "Gravada"
        tsTotal2.Width = 90
        Ts1.GridColumnStyles.Add(tsTotal2)

        Ts1.SelectionBackColor = Color.PaleGreen

        ' The grid only displays lines; values are edited through the input boxes that CargarLinea
        ' fills.
        dgDetalle.ReadOnly = True

        ' Clearing before adding keeps a single style for "detVentas" even though agregarDetalle
        ' and Anular call this method again and again.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(Ts1)
    End Sub

    ''' <summary>
    ''' Opens a blank line by clearing the detail inputs and putting the cursor in the product code
    ''' box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        Me.TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea is 1-based, so Linea = 1 reads row 0. Linea must lie between 1 and the row count or
    ''' the Rows lookup fails.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Linea - 1)("codproducto")
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        Dim dbCantidad As Decimal = CDec(detVentas.Rows(Linea - 1)("Cantidad"))
        ' Each numeric box gets its Text set first, and that same text is then passed to TextoSQL.
        ' Exenta and Gravada below are only given Text.
        CType(TxtMoneda3, TxtMoneda.TxtMoneda).Text = CStr(dbCantidad) : TxtMoneda3.TextoSQL(CType(TxtMoneda3, TxtMoneda.TxtMoneda).Text)
        Dim dbDescLinea As Decimal = CDec(detVentas.Rows(Linea - 1)("DescuentoLinea"))
        CType(TxtMoneda29, TxtMoneda.TxtMoneda).Text = CStr(dbDescLinea) : TxtMoneda29.TextoSQL(CType(TxtMoneda29, TxtMoneda.TxtMoneda).Text)
        ' Looks up the product state in PRODUCTOS by the product key stored in TextBox9.Tag, so
        ' the Tag must be set first, as it is at the top of this method.
        codestado = CLng(sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), EmpCodigo))
        CType(TxtMoneda29, TxtMoneda.TxtMoneda).ReadOnly = False
        Dim dbPrecio As Decimal = CDec(detVentas.Rows(Linea - 1)("Precioventabruto"))
        CType(TxtMoneda4, TxtMoneda.TxtMoneda).Text = CStr(dbPrecio) : TxtMoneda4.TextoSQL(CType(TxtMoneda4, TxtMoneda.TxtMoneda).Text)
        CType(TxtMoneda5, TxtMoneda.TxtMoneda).Text = CStr(detVentas.Rows(Linea - 1)("Exenta"))
        CType(TxtMoneda6, TxtMoneda.TxtMoneda).Text = CStr(detVentas.Rows(Linea - 1)("Gravada"))
        ' Totals are recomputed only after every amount box has been filled from the row.
        MakeTotales()
        ' A value of 2 marks the inputs as holding an existing line rather than a new one.
        Me.EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the entry, commits it through MakeDataSet(0), rebinds the grid and selects the
    ''' affected row. Each failed check sets focus and leaves the inputs untouched.
    ''' </summary>
    Sub agregarDetalle()
        'Control sin codigos de producto
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        ' Empty boxes become 0 so the CDbl checks below do not fail on an empty string, and the
        ' zero then triggers the prompt.
        If CType(TxtMoneda3, TxtMoneda.TxtMoneda).Text = "" Then CType(TxtMoneda3, TxtMoneda.TxtMoneda).Text = 0
        If CType(TxtMoneda4, TxtMoneda.TxtMoneda).Text = "" Then CType(TxtMoneda4, TxtMoneda.TxtMoneda).Text = 0

        If CDbl(CType(TxtMoneda3, TxtMoneda.TxtMoneda).Text) = 0 Then
            Mensaje("Ingrese la cantidad")
            ' "nolimpia" tells txtFocus_GotFocus to stop after this call, so the user can correct
            ' the entry instead of getting a new blank line.
            txtFocus.Text = "nolimpia"
            CType(TxtMoneda3, TxtMoneda.TxtMoneda).Focus()
            Exit Sub
        End If

        If CDbl(CType(TxtMoneda4, TxtMoneda.TxtMoneda).Text) = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            CType(TxtMoneda4, TxtMoneda.TxtMoneda).Focus()
            Exit Sub
        End If
        ' The style is rebuilt and the table rebound after every commit, so the grid reflects the
        ' changed detVentas table.
        MakeDataSet(0)
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        'si tiene algo en el detalle deshabilita los controles del encabezado
        If detVentas.Rows.Count > 0 Then
            ' Once at least one line exists, the header groups are locked. With zero rows the grid
            ' is unbound and its styles removed.
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' MakeDataSet leaves 0 after an append, which points the cursor at the last row, and the
        ' 1-based line after an edit.
        If ultimaLinea = 0 Then
            ultimaLinea = detVentas.Rows.Count
        End If
        ' The row is zero-based while ultimaLinea is 1-based: after a third row is appended,
        ' ultimaLinea becomes 3 and cell (2, 0) is selected.
        Dim miDataGridCell As New DataGridCell(ultimaLinea - 1, 0)
        dgDetalle.CurrentCell = miDataGridCell
    End Sub
    ''' <summary>
    ''' Dispatches on the keyword in txtFocus.Text. For "linea" the keyword is first switched to
    ''' "agregarNuevoDetalle()". If agregarDetalle succeeds, the text stays that way, so the next
    ''' check also fires and opens a blank line. If it fails, agregarDetalle writes "nolimpia" and
    ''' the handler exits.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle() '' 'agrego la linea
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus() '' 'abro una nueva linea en blanco
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' On "nolimpia" the keyword stays as it is and the cursor simply returns to the code box.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Draws a frame of six thin controls around control a, reaching 25 pixels above its top. For a
    ''' at (100, 50) with width 80, Linea1 is placed at (98, 25), 3 wide and 45 high, and Linea2
    ''' runs 84 wide at y = 69.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Control, ByVal Mostrar As Boolean)
        ' Bringing the frame pieces to the front keeps them drawn over the framed control and its
        ' neighbours.
        Linea1.BringToFront() : Linea2.BringToFront() : Linea3.BringToFront() : Linea4.BringToFront() : Linea5.BringToFront() : Linea6.BringToFront()
        Linea1.Visible = Mostrar : Linea2.Visible = Mostrar : Linea3.Visible = Mostrar : Linea4.Visible = Mostrar : Linea5.Visible = Mostrar : Linea6.Visible = Mostrar
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub
    ''' <summary>
    ''' Resets the form for a new voucher. It empties the shared tables and inputs, defaults the
    ''' voucher type to "FAC" with its code in TextBox3.Tag, and arms txtFocus so that its first
    ''' focus opens a blank detail line.
    ''' </summary>
    Private Sub Nuevo()
        dtMaq.Clear()
        dtMaq.Rows.Clear()
        limpiarP4()
        limpiarP5()
        _ban = CStr(0)
        limpiar() : limpiarDetalle()
        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(UsuCodigo), EmpCodigo)
        CargarVentasConfig()
        ' A ModificaPrecio of 0 makes the sale price box read-only, so prices cannot be edited by
        ' hand.
        If ModificaPrecio = 0 Then
            CType(TxtMoneda4, TxtMoneda.TxtMoneda).ReadOnly = True
        Else
            CType(TxtMoneda4, TxtMoneda.TxtMoneda).ReadOnly = False
        End If
        ' The server date is filled in only when the box is empty, so a date that is already
        ' present is kept.
        If TextBox5.Text = "" Then TextBox5.Text = sentFuncion.FunFechaServidor()
        IvaPredeterminado()

        TextBox3.Text = "FAC" : TextBox3.Tag = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox24.Text = "4"
        RadioButton1.Checked = True

        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()

        ' The focus ends on TextBox2; TextBox3 is focused only in passing.
        TextBox3.Focus()
        TextBox2.Focus()
        formateargrid()
    End Sub

    ''' <summary>
    ''' Binds the currency code box and its label to the dataset returned for the top-priority
    ''' currency, then reads the currency key from the bound Tag. Any error is swallowed, and the
    ''' Finally block warns when no currency code ended up in the box.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtsTipoCuenta As New DataSet
            dtsTipoCuenta = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear() : Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dtsTipoCuenta, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dtsTipoCuenta, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dtsTipoCuenta, "Table.CODMONEDA"))
            ' The Tag is only filled by the binding added just above, so it must be read after
            ' that binding exists.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. Only a Yes answer locks the header and relabels the save button
    ''' for modification; any other answer just disposes the dialog.
    ''' </summary>
    Private Sub Modificar()
        Dim codigo As Long = TextBox1.Text
        Dim decision As New frmMensaje
        decision.lblMensaje.Text = "Desea modificar el Comprobante(Sólo Timbrado y Número de Comprobante)"
        decision.ShowDialog()

        Select Case decision.DialogResult
            Case Windows.Forms.DialogResult.Yes
                DeshabilitarBotones()
                Modificar_Debitos(False)
                Me.cmdGrabar.Text = "&GrabarMod."
        End Select
        decision.Dispose()
    End Sub

    ''' <summary>
    ''' Enables or disables the header controls together. TextBox4 and TextBox45 are enabled again
    ''' at the end, so they stay editable whatever Habilita is.
    ''' </summary>
    Private Sub Modificar_Debitos(ByVal Habilita As Boolean)
        Me.GroupBox11.Enabled = Habilita
        Me.GroupBox4.Enabled = Habilita
        Me.GroupBox14.Enabled = Habilita
        TextBox2.Enabled = Habilita
        TextBox27.Enabled = Habilita
        TextBox7.Enabled = Habilita
        TextBox4.Enabled = Habilita
        TextBox44.Enabled = Habilita
        TextBox45.Enabled = Habilita
        Fecha1.Enabled = Habilita
        TxtMoneda51.Enabled = Habilita

        TextBox4.Enabled = True
        TextBox45.Enabled = True

    End Sub

    ''' <summary>
    ''' Only level-1 users may void, and an empty voucher code does nothing. The checks run in
    ''' order: applied payments, accounting entry, cash intake, sales book, already voided, return.
    ''' The first check that matches shows its message and stops, and confirmation is asked only
    ''' after every check passes.
    ''' </summary>
    Private Sub Anular()
        If UsuNivel = 1 Then
            If TextBox1.Text.Length > 0 Then
                Dim codigo As Long = TextBox1.Text
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Else
                    If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Else
                        If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                            Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                        Else
                            If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " " & "And CODCONVENTAS Is NOT NULL ") > 0 Then
                                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                            Else
                                ' A return value of 1 for ESTADO is treated as "already voided".
                                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, CStr(EmpCodigo)) = 1 Then
                                    Mensaje("Esta venta ya está anulada")
                                Else
                                    If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                                        Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                                    Else
                                        Dim decision As New frmMensaje
                                        decision.lblMensaje.Text = "Desea anular el Comprobante"
                                        decision.ShowDialog()

                                        Select Case decision.DialogResult
                                            Case Windows.Forms.DialogResult.Yes
                                                ' On success, CargarDatos is set to True, the form
                                                ' is cleared and the grid is restyled and rebound to
                                                ' the emptied detail table.
                                                If sentVentas.Anular(CLng(Val(TextBox1.Text)), CLng(txtNumSucursal.Tag), detVentas, detCobranza, CLng(TextBox3.Tag), EmpCodigo, TextBox4.Text, CLng(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, CLng(TextBox2.Tag), Label19.Text, TxtMoneda12.TxtMonedaBase, UsuCodigo) Then
                                                    Mensaje("Comprobante anulado correctamente")
                                                    CargarDatos = True
                                                    limpiar()
                                                    limpiarDetalle()
                                                    MakeDataStyle()
                                                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                                                Else
                                                    Mensaje("El registro no se ha anulado")
                                                End If
                                        End Select
                                        decision.Dispose()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If
    End Sub

End Class
End Namespace
