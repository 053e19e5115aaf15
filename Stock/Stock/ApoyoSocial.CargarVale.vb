' Supports a branch voucher form: it looks up a product by barcode, shows its sale price with tax
' added, and loads an existing voucher picked from a search dialog. TextBox2 holds the barcode in
' Text and the internal product code in Tag, and both verPrecio and CargarDatosVale read or fill
' that Tag. Buscar_Tabla returns the chosen key through Campo_clave_tablas, so CargarVale resets
' it to zero first to tell a cancelled search from a real choice.
Namespace Stock
Partial Public Class ApoyoSocial
    Inherits System.Windows.Forms.Form


    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim CodigoProducto As Long

        ' A blank barcode skips every lookup, so the label and Tag keep whatever they held before.
        If TextBox2.Text.Trim <> "" Then
            ' The validation result is shown through Mensaje, and the save button and Label7 are
            ' passed in along with the field.
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label7, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), Nothing)

            CodigoProducto = funcion.Descripcion_Tabla("CODLISTA", "PRECIO", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODPRODUCTO", TextBox2.Tag, EmpCodigo)

            ' verPrecio reads TextBox2.Tag, so it prices whatever product code the Tag holds when
            ' this line runs.
            verPrecio()

            TextBox2.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox2.Text, EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox2.Text, EmpCodigo)

        End If

    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ImprimirComprobante()
    End Sub

    Private Sub txtNumSucursal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.TextChanged
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim inKey As Short

        inKey = Asc(e.KeyChar)

        ' Enter moves focus to save when saving is allowed, or to the new-record button otherwise.
        If inKey = System.Windows.Forms.Keys.Enter Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
            ' Setting the key to zero marks it handled below, so Enter is not typed into the box.
            inKey = 0
        End If

        If inKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        ' The arrow keys move between neighbouring fields, and marking them handled stops the text
        ' box from acting on them as well.
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            e.Handled = True
            txtNumSucursal.Focus()
        End If
    End Sub

    Private Sub verPrecio()
        Dim DatosPrecioProducto As DataSet = New DataSet
        Dim DatosCosto As DataSet = New DataSet

        DatosPrecioProducto.Dispose()
        DatosPrecioProducto.Clear()

        DatosPrecioProducto = sentApoyoSocial.Productos_Datos(TextBox2.Tag, EmpCodigo, SucCodigo, 1, 1)

        ' Bindings are cleared before they are added, because binding the same Text property twice
        ' raises an error.
        LimpiarDatabindsMoneda()
        TxtMoneda15.DataBindings.Add(New Binding("Text", DatosPrecioProducto, "Table.PORCENTAJEIVA"))
        TxtMoneda18.DataBindings.Add(New Binding("Text", DatosPrecioProducto, "Table.COHEFICIENTEIVA"))
        TxtMoneda19.DataBindings.Add(New Binding("Text", DatosPrecioProducto, "Table.PRECIOVENTA"))

        Dim PrecioVenta3 As Decimal
        Dim PrecioVenta2 As Decimal
        Dim TotalImpuesto As Decimal
        Dim Porcentaje As Decimal

        PrecioVenta2 = TxtMoneda19.Text
        ' CALCIVA decides which column supplies the rate: the percentage when it is zero, the
        ' coefficient otherwise.
        If CALCIVA = 0 Then
            Porcentaje = TxtMoneda15.Text
        Else
            Porcentaje = TxtMoneda18.Text
        End If

        ' For example, a price of 100 at 21 gives a tax of 21 and a final price of 121.
        TotalImpuesto = PrecioVenta2 * Porcentaje / 100

        PrecioVenta3 = PrecioVenta2 + TotalImpuesto


        PrecioVenta3 = sentFuncion.Ajuste(PrecioVenta3, 2)
        ' The value is adjusted to two places first and then rounded to the configured number of
        ' decimals.
        PrecioVenta3 = Math.Round(PrecioVenta3, Candecimales)
        TxtMoneda19.Text = PrecioVenta3
        TxtMoneda19.TextoSQL(PrecioVenta3)

        ' The bindings exist only to read the row's values, so they are removed to keep the
        ' calculated price from being overwritten.
        LimpiarDatabindsMoneda()

        Exit Sub


    End Sub

    Private Sub CargarVale()

        Campo_clave_tablas = 0
        ' The search returns the newest vouchers of this company first, and the trailing SQL
        ' comment marker turns off anything appended after the filter.
        Buscar_Tabla(" VALESUCURSAL v JOIN SUCURSAL s ON v.CODSUCURSAL = s.CODSUCURSAL JOIN PRODUCTOS p ON v.CODPRODUCTO = p.CODPRODUCTO JOIN VENDEDOR v2 ON v.CODVENDEDOR = v2.CODVENDEDOR ",
        "RTRIM(s.DESSUCURSAL)", "v.CODVALE", "s.NUMSUCURSAL ", "Buscar Vale",
        "p.CODEMPRESA = " & EmpCodigo & vbCrLf & " ORDER BY /*Z.DESZONA DESC,*/ v.INICIOVALIDEZ DESC --",
        "",
         "",
        "RTRIM(v2.NUMVENDEDOR) +   ' - ' + RTRIM(v2.DESVENDEDOR)", "Vendedor",
         "RTRIM(p.CODIGOBARRA) + ' ' + RTRIM(p.DESPRODUCTO)", "Producto",
         "v.MONTO", "Monto",
         "v.MONTOUTILIZADO", "Utilizado", "")
        ' Zero means no voucher was chosen, so the form is reset for a new entry.
        If Campo_clave_tablas = 0 Then
            Limpiar()
            Nuevo()
            TextBox3.Focus()

        Else
            CargarDatosVale(CLng(Campo_clave_tablas))
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub CargarDatosVale(ByVal codPedido As Long)
        Dim Tabla As DataTable = New DataTable("VALES")

        Tabla = sentApoyoSocial.DsRecorrerDescripcionVale(codPedido, EmpCodigo)

        ' With no matching rows, every field stays unchanged.
        If Tabla.Rows.Count = 0 Then
            Exit Sub
        End If

        TextBox2.Tag = Tabla.Rows(0).Item("CODPRODUCTO")
        TextBox2.Text = Tabla.Rows(0).Item("CODIGOBARRA")
        Label7.Text = Tabla.Rows(0).Item("DESPRODUCTO")

        TextBox9.Tag = Tabla.Rows(0).Item("CODPROVEEDOR")
        TextBox9.Text = Tabla.Rows(0).Item("NUMPROVEEDOR")
        TextBox5.Text = Tabla.Rows(0).Item("DESPROVEEDOR")
        ' The supplier description goes into two fields, TextBox5 and TextBox10.
        TextBox10.Text = Tabla.Rows(0).Item("DESPROVEEDOR")

    End Sub
End Class
End Namespace
