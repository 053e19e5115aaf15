Namespace stock
''' <summary>The commands, the lines and the fields of the purchase order screen.</summary>
Partial Public Class OrdenCompra

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Mover(-Integer.MaxValue)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Mover(-1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Mover(1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Mover(Integer.MaxValue)
    End Sub

    ''' <summary>An order looked up by its number in the F9 list.</summary>
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla("ORDENCOMPRA", "NUMORDENCOMPRA", "CODORDENCOMPRA", "NUMORDENCOMPRA", "Buscar Orden de Compra", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then Mostrar(Campo_clave_tablas)
    End Sub

    ''' <summary>Enter moves to the next field, as Tab does; the last field of a line (the cost) goes on to txtFocus, which adds the line.</summary>
    Private Sub Campos_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox17.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress,
            TextBox5.KeyPress, TextBox18.KeyPress, TextBox6.KeyPress, TxtMoneda1.KeyPress, TxtMoneda2.KeyPress, TextBox7.KeyPress, CheckBox1.KeyPress, TextBox9.KeyPress,
            TextBox10.KeyPress, TxtMoneda3.KeyPress, TxtMoneda4.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            If sender Is TxtMoneda4 Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If
    End Sub

    ''' <summary>F9 opens the list of the field's table; the arrows move between fields.</summary>
    Private Sub Campos_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox17.KeyDown, TextBox2.KeyDown, TextBox3.KeyDown, TextBox4.KeyDown,
            TextBox5.KeyDown, TextBox18.KeyDown, TextBox6.KeyDown, TxtMoneda1.KeyDown, TxtMoneda2.KeyDown, TextBox7.KeyDown, TextBox9.KeyDown, TextBox10.KeyDown,
            TxtMoneda3.KeyDown, TxtMoneda4.KeyDown, dgDetalle.KeyDown
        Dim caja As Control = CType(sender, Control)
        Select Case e.KeyCode
            Case Keys.F9
                Dim tabla As String() = Nothing
                If sender Is TextBox17 Then tabla = {"SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", ""}
                If sender Is TextBox2 Then tabla = {"PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", ""}
                If sender Is TextBox3 Then tabla = {"TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", ""}
                If sender Is TextBox6 Then tabla = {"MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", ""}
                If sender Is TextBox7 Then tabla = {"TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", ""}
                If sender Is TextBox9 Then tabla = {"PRODUCTOS P", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "P.PRODUCTOACTIVO = 1 AND CODEMPRESA="}
                If tabla Is Nothing OrElse Not cmdGrabar.Enabled Then Exit Sub
                Buscar_Tabla(tabla(0), tabla(1), tabla(2), tabla(3), "Buscar", tabla(4), "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    caja.Text = Campo_numero_tablas
                    caja.Focus()
                    Me.SelectNextControl(caja, True, True, True, True)
                End If
            Case Keys.Up
                Me.SelectNextControl(caja, False, True, True, True)
            Case Keys.Down
                Me.SelectNextControl(caja, True, True, True, True)
        End Select
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        ' A branch that belongs to no other numbers its orders itself.
        If TextBox17.Text <> "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", CStr(Val(TextBox17.Tag)), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = Val(TextBox17.Tag)
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Not cmdGrabar.Enabled Or TextBox2.ReadOnly Then Exit Sub
        Mensaje(funcion.descripcion_rango(TextBox2, Label19, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo), WinPopup1)
        TextBox2.Tag = If(TextBox2.Text = "", 0, funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo))
    End Sub

    ''' <summary>The voucher's next number comes from this machine's point of issue (DETPC.ULTIMO + 1); insertar takes the next free one when it stores.</summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If Not cmdGrabar.Enabled Or TextBox3.ReadOnly Then Exit Sub
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If Val(TextBox3.Tag) = 0 Then Exit Sub
        Dim ultimo As String = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)
        TextBox4.Text = CStr(Val(ultimo) + 1)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        If IsDate(TextBox5.Text) Then
            TextBox5.Text = CDate(TextBox5.Text).ToShortDateString
            MonedaCotizacion()
        Else
            Mensaje("La fecha introducida no es válida", WinPopup1)
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Not cmdGrabar.Enabled Or TextBox6.ReadOnly Then Exit Sub
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODTRANSPORTE", "TIPOTRANSPORTE", "DESTRANSPORTE", "NUMTRANSPORTE", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' An active product of the company by its barcode, once in the order: its description, its last
    ''' cost turned into the order's currency (cost × product rate / order rate) and its VAT rate.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Not cmdGrabar.Enabled Or TextBox9.Text = "" Then Exit Sub
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
        If Val(TextBox9.Tag) = 0 Then
            Mensaje("El codigo ingresado no existe", WinPopup1)
            TextBox10.Text = ""
            TextBox9.Focus()
            Exit Sub
        End If
        For i As Integer = 1 To detOrdenCompra.Rows.Count
            If (EstadoDetalle = 0 Or i <> Linea) AndAlso detOrdenCompra.Rows(i - 1)("Codigo") = TextBox9.Text Then
                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If
        Next
        Dim datos As DataTable = sentOrdenCompra.ProductoDatos(Val(TextBox9.Tag))
        If datos.Rows.Count = 0 Then Exit Sub
        TextBox10.Text = datos.Rows(0)("DESPRODUCTO") & ""
        TextBox10.Tag = datos.Rows(0)("CODMONEDA")
        CotizacionMonedaProducto()
        TxtMoneda19.TextoSQL(datos.Rows(0)("PORCENTAJEIVA") & "")
        Dim costo As Decimal = CDec(Val(datos.Rows(0)("ULTIMOCOSTO") & ""))
        If Val(TextBox10.Tag) <> Val(TextBox6.Tag) AndAlso TxtMoneda1.Text <> "" AndAlso CDec(TxtMoneda1.Text) <> 0 Then
            costo = costo * CDec(TxtMoneda15.Text) / CDec(TxtMoneda1.Text)
        End If
        TxtMoneda18.TextoSQL(costo.ToString)
        TxtMoneda4.TextoSQL(costo.ToString)
        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL("1")
        Subtotal()
    End Sub

    Private Sub Cantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated, TxtMoneda4.Validated
        If cmdGrabar.Enabled Then Subtotal()
    End Sub

    ''' <summary>The line's amount: quantity × cost, rounded to the currency's decimals.</summary>
    Private Sub Subtotal()
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
        TxtMoneda5.TextoSQL(Decimal.Round(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text), canDecimales).ToString)
    End Sub

    Private Sub MakeTable()
        detOrdenCompra = New DataTable("detOrdenCompra")
        detOrdenCompra.Columns.Add("Lin", GetType(Long))
        detOrdenCompra.Columns.Add("Codigo", GetType(String))
        detOrdenCompra.Columns.Add("Descripcion", GetType(String))
        detOrdenCompra.Columns.Add("Eliminado", GetType(Short))
        detOrdenCompra.Columns.Add("CodProducto", GetType(Long))
        ' Amounts are kept as the text shown in the boxes.
        detOrdenCompra.Columns.Add("Cantidad", GetType(String))
        detOrdenCompra.Columns.Add("Costo", GetType(String))
        detOrdenCompra.Columns.Add("Poriva", GetType(String))
        detOrdenCompra.Columns.Add("Total", GetType(String))
        detOrdenCompra.Columns.Add("CodMoneda", GetType(Long))
    End Sub

    ''' <summary>With EstadoDetalle 2 the line Linea (from 1) is replaced; otherwise a line is added.</summary>
    Private Sub MakeDataSet()
        Dim fila As DataRow
        If EstadoDetalle = 2 Then
            fila = detOrdenCompra.Rows(Linea - 1)
        Else
            fila = detOrdenCompra.NewRow
            fila("Lin") = detOrdenCompra.Rows.Count + 1
            detOrdenCompra.Rows.Add(fila)
        End If
        fila("Codigo") = TextBox9.Text
        fila("Descripcion") = TextBox10.Text
        fila("Cantidad") = TxtMoneda3.Text
        fila("Costo") = TxtMoneda4.Text
        fila("Poriva") = If(TxtMoneda19.Text = "", "0", TxtMoneda19.Text)
        fila("Total") = TxtMoneda5.Text
        fila("Eliminado") = 0
        fila("CodProducto") = Val(TextBox9.Tag)
        fila("CodMoneda") = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        Linea = 0
        EstadoDetalle = 0
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detOrdenCompra"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False
        estilo.SelectionBackColor = Color.PaleGreen
        For Each c As String() In {New String() {"Lin", "Nº", "50"}, New String() {"Codigo", "Producto", "150"}, New String() {"Descripcion", "", CStr(Math.Max(100, Me.Width - 620))},
                                   New String() {"Cantidad", "Cantidad", "100"}, New String() {"Costo", "Costo", "100"}, New String() {"Total", "Sub Total", "100"}}
            Dim columna As New DataGridTextBoxColumn
            columna.MappingName = c(0)
            columna.HeaderText = c(1)
            columna.Width = CInt(c(2))
            If c(0) = "Cantidad" Or c(0) = "Costo" Or c(0) = "Total" Then columna.Alignment = HorizontalAlignment.Right
            estilo.GridColumnStyles.Add(columna)
        Next
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

    Private Sub MakeTotales()
        Dim total As Decimal = 0
        For Each fila As DataRow In detOrdenCompra.Rows
            total += CDec(fila("Cantidad")) * CDec(fila("Costo"))
        Next
        TxtMoneda12.TextoSQL(total.ToString)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>Adds (or replaces) the line being entered: a product with a quantity and a cost that are not 0.</summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Or Val(TextBox9.Tag) = 0 Then
            Mensaje("El codigo ingresado no existe", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" OrElse CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            TxtMoneda3.Focus()
        ElseIf TxtMoneda4.Text = "" OrElse CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Costo", WinPopup1)
            TxtMoneda4.Focus()
        Else
            Subtotal()
            MakeDataSet()
            MakeDataStyle()
            dgDetalle.DataSource = detOrdenCompra
            ' With lines in the order its currency and rates stay as they are.
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
            TxtMoneda2.ReadOnly = True
            limpiarDetalle()
        End If
    End Sub

    Private Sub CargarLinea()
        Dim fila As DataRow = detOrdenCompra.Rows(Linea - 1)
        TextBox9.Tag = fila("CodProducto")
        TextBox9.Text = fila("Codigo") & ""
        TextBox10.Text = fila("Descripcion") & ""
        TxtMoneda3.TextoSQL(fila("Cantidad") & "")
        TxtMoneda4.TextoSQL(fila("Costo") & "")
        TxtMoneda5.TextoSQL(fila("Total") & "")
        EstadoDetalle = 2
        Volcar2.BringToFront() : Borrar2.BringToFront()
        TextBox9.Focus()
    End Sub

    Private Sub EliminarDetalle()
        If Linea = 0 Then Exit Sub
        If MsgBox("¿Desea eliminar este detalle?", vbQuestion + vbYesNo, "Orden de Compra") = vbYes Then
            detOrdenCompra.Rows(Linea - 1).Delete()
            detOrdenCompra.AcceptChanges()
            For i As Integer = 0 To detOrdenCompra.Rows.Count - 1
                detOrdenCompra.Rows(i)("Lin") = i + 1
            Next
            MakeTotales()
            If detOrdenCompra.Rows.Count = 0 Then
                TextBox6.ReadOnly = False
                TxtMoneda1.ReadOnly = False
                TxtMoneda2.ReadOnly = False
            End If
        End If
        Linea = 0
        EstadoDetalle = 0
        limpiarDetalle()
    End Sub

    ''' <summary>txtFocus takes the focus after the last field of a line: "linea" adds the line, then a new one starts.</summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then agregarDetalle()
        txtFocus.Text = "agregarNuevoDetalle()"
        TextBox9.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgDetalle.MouseUp
        If Not cmdGrabar.Enabled Then Exit Sub
        Dim punto As DataGrid.HitTestInfo = dgDetalle.HitTest(e.X, e.Y)
        If punto.Row < 0 OrElse punto.Row >= detOrdenCompra.Rows.Count Then Exit Sub
        Linea = punto.Row + 1
        dgDetalle.Select(punto.Row)
        CargarLinea()
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then TextBox9.Focus() Else cmdNuevo.Focus()
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        Linea = 0
        EstadoDetalle = 0
        agregarNuevoDetalle()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        agregarDetalle()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        If cmdGrabar.Enabled Then Campos_KeyDown(TextBox9, New KeyEventArgs(Keys.F9))
    End Sub

    ''' <summary>Each line image has a hover copy ("2") that shows while the mouse is over it.</summary>
    Private Sub Imagen_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Nuevo1.MouseMove, Volcar1.MouseMove, Zoom1.MouseMove
        If sender Is Nuevo1 Then Nuevo2.BringToFront()
        If sender Is Volcar1 Then Volcar2.BringToFront()
        If sender Is Zoom1 Then Zoom2.BringToFront()
    End Sub

    Private Sub Imagen_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave, Volcar2.MouseLeave, Zoom2.MouseLeave
        CType(sender, Control).SendToBack()
    End Sub

    Private Sub Cotizacion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged, rbCotizacion1Venta.CheckedChanged,
            rbCotizacion2Compra.CheckedChanged, rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled AndAlso CType(sender, RadioButton).Checked Then MonedaCotizacion()
    End Sub

    Private Sub Seleccion_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus, TextBox10.GotFocus, TxtMoneda3.GotFocus, TxtMoneda4.GotFocus
        CType(sender, TextBox).BackColor = Color.LightYellow
    End Sub

    Private Sub Seleccion_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus, TextBox10.LostFocus, TxtMoneda3.LostFocus, TxtMoneda4.LostFocus
        CType(sender, TextBox).BackColor = SystemColors.Window
    End Sub

End Class
End Namespace
