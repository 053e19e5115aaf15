Namespace Stock
''' <summary>
''' The sale prices of each product (Archivos > Precio > Mantenimiento de Precios): the active
''' products to move through, the grid of the product's prices by list, branch, currency and
''' priority, and the price of one of them to save or delete. Saving a list's price also prices the
''' lists based on it (sentMantenimientoPrecio).
''' </summary>
Partial Public Class MantenimientoPrecio
    Private ReadOnly datos As New sentMantenimientoPrecio.sentMantenimientoPrecio
    Private CargarDatos As Boolean = True
    Private dtCodigo As New DataTable("CODIGO")

    Private Sub _Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddHandler KeyPress, AddressOf Salir
        AsignarEventos(Me)
        TextBox2.ReadOnly = True
        Listas()
        VerificarDatos()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Escape closes the screen (KeyPreview is on).
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' The lists of the detail: price lists, branches, currencies and priorities, as CODIGO and
    ''' DESCRIPCION.
    ''' </summary>
    Private Sub Listas()
        Lista(ComboBox1, "SELECT CODLISTA AS CODIGO, RTRIM(DESLISTA) AS DESCRIPCION FROM TIPOLISTA WHERE CODEMPRESA = @EMPRESA ORDER BY NUMLISTA")
        Lista(ComboBox2, "SELECT CODSUCURSAL AS CODIGO, RTRIM(DESSUCURSAL) AS DESCRIPCION FROM SUCURSAL WHERE CODEMPRESA = @EMPRESA ORDER BY NUMSUCURSAL")
        Lista(ComboBox3, "SELECT CODMONEDA AS CODIGO, RTRIM(DESMONEDA) AS DESCRIPCION FROM MONEDA WHERE CODEMPRESA = @EMPRESA ORDER BY CODMONEDA")
        Lista(ComboBox4, "SELECT CODPRIORIDAD AS CODIGO, RTRIM(DESPRIORIDAD) AS DESCRIPCION FROM PRECIOPRIORIDAD WHERE CODEMPRESA = @EMPRESA ORDER BY ORDEN")
    End Sub

    Private Sub Lista(ByVal combo As ComboBox, ByVal consulta As String)
        combo.DataSource = SentTablas.Consulta.Tabla(consulta, "@EMPRESA", EmpCodigo)
        combo.ValueMember = "CODIGO"
        combo.DisplayMember = "DESCRIPCION"
        combo.SelectedIndex = -1
    End Sub

    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo = datos.DsRecorrerCodigo(EmpCodigo).Copy()
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Mover(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Mover(BindingContext(dtCodigo).Position - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Mover(BindingContext(dtCodigo).Position + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Mover(BindingContext(dtCodigo).Count - 1)
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdbuscar.Click
        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "" AndAlso Campo_clave_tablas <> "0" Then
            AsignarProducto(Val(Campo_clave_tablas))
        End If
    End Sub

    ''' <summary>
    ''' The binding position stays within the rows, so Anterior on the first and Siguiente on the
    ''' last leave it where it is.
    ''' </summary>
    Private Sub Mover(ByVal posicion As Integer)
        VerificarDatos()
        BindingContext(dtCodigo).Position = posicion
        AsignarDataBinds()
    End Sub

    Private Sub AsignarDataBinds()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        If dtCodigo.Rows.Count > 0 AndAlso BindingContext(dtCodigo).Position >= 0 Then
            AsignarProducto(Val(dtCodigo.Rows(BindingContext(dtCodigo).Position)("CODPRODUCTO")))
        Else
            CargarGrilla()
        End If
    End Sub

    Private Sub AsignarProducto(ByVal codigo As Long)
        Dim dt As DataTable = datos.DsRecorrerDescripcion(codigo, EmpCodigo)
        If dt.Rows.Count > 0 Then
            TextBox1.Tag = codigo
            TextBox1.Text = dt.Rows(0)("CODIGOBARRA").ToString
            TextBox2.Text = dt.Rows(0)("DESPRODUCTO").ToString
        End If
        CargarGrilla()
        NuevoPrecio()
    End Sub

    ''' <summary>
    ''' The product's prices, one row a list, branch, currency and priority.
    ''' </summary>
    Private Sub CargarGrilla()
        dGPrecio.DataSource = datos.CargarPrecio(Val(TextBox1.Tag), CInt(Val(CANDECIMALESIMPORTE)), EmpCodigo).Copy()
        For Each columna As DataGridViewColumn In dGPrecio.Columns
            columna.Visible = Array.IndexOf({"NUMLISTA", "DESLISTA", "DESSUCURSAL", "DESMONEDA", "DESPRIORIDAD", "PRECIOVENTANETO"}, columna.Name) >= 0
        Next
    End Sub

    ''' <summary>
    ''' A row picked in the grid goes to the detail, to change or delete its price.
    ''' </summary>
    Private Sub dGPrecio_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dGPrecio.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim fila As DataRowView = CType(dGPrecio.Rows(e.RowIndex).DataBoundItem, DataRowView)
        ComboBox1.SelectedValue = fila("CODLISTA")
        ComboBox2.SelectedValue = fila("CODSUCURSAL")
        ComboBox3.SelectedValue = fila("CODMONEDA")
        ComboBox4.SelectedValue = fila("CODPRIORIDAD")
        TextBox3.Text = CDec(fila("PRECIOVENTANETO")).ToString()
    End Sub

    Private Sub NuevoPrecio()
        ComboBox1.SelectedIndex = -1
        ComboBox2.SelectedValue = CDec(SucCodigo)
        ComboBox3.SelectedIndex = -1
        ComboBox4.SelectedIndex = -1
        TextBox3.Text = ""
    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' The price of the list, branch and currency chosen: changed when the product has it, inserted
    ''' otherwise, with the base list, percentage and rounding of the list.
    ''' </summary>
    Private Sub cmdGrabarPre_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabarPre.Click
        If Val(TextBox1.Tag) = 0 Then
            Mensaje("No ha seleccionado un producto")
            Exit Sub
        End If
        For Each combo As ComboBox In New ComboBox() {ComboBox1, ComboBox2, ComboBox3, ComboBox4}
            If combo.SelectedIndex < 0 Then
                Mensaje("Seleccione " & Titulo(combo))
                combo.Focus()
                Exit Sub
            End If
        Next
        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese un Precio")
            TextBox3.Focus()
            Exit Sub
        End If
        Dim lista As Long = Val(ComboBox1.SelectedValue)
        Dim listabase As String = funcion.Descripcion_Tabla("ISNULL(CODLISTABASE, 0)", "TIPOLISTA", "CODLISTA", lista, EmpCodigo)
        Dim porcentaje As String = funcion.Descripcion_Tabla("ISNULL(PORCENTAJE, 0)", "TIPOLISTA", "CODLISTA", lista, EmpCodigo)
        Dim redondeo As String = funcion.Descripcion_Tabla("ISNULL(REDONDEO, 0)", "TIPOLISTA", "CODLISTA", lista, EmpCodigo)
        Dim grabado As Boolean
        If datos.ExisteDetallePrecio(CStr(TextBox1.Tag), Val(ComboBox2.SelectedValue), EmpCodigo, lista, Val(ComboBox3.SelectedValue), Val(listabase)) Then
            grabado = datos.Modificar(Val(TextBox1.Tag), lista, Val(ComboBox3.SelectedValue), Val(ComboBox4.SelectedValue), Val(ComboBox2.SelectedValue), TextBox3.Text.Trim,
                                      listabase, porcentaje, redondeo, UsuCodigo, EmpCodigo, 0)
        Else
            grabado = datos.Insertar(Val(TextBox1.Tag), lista, Val(ComboBox3.SelectedValue), Val(ComboBox4.SelectedValue), Val(ComboBox2.SelectedValue), TextBox3.Text.Trim,
                                     listabase, porcentaje, redondeo, UsuCodigo, EmpCodigo, 0)
        End If
        If grabado Then
            Mensaje("Se ha guardado correctamente el Precio")
            CargarGrilla()
            NuevoPrecio()
        Else
            Mensaje("El Precio no se ha guardado")
        End If
    End Sub

    Private Function Titulo(ByVal combo As ComboBox) As String
        Return Panel1.Controls("Label" & combo.TabIndex + 1).Text.TrimEnd(":"c)
    End Function

    Private Sub cmdEliminarPre_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminarPre.Click
        If Val(TextBox1.Tag) = 0 OrElse ComboBox1.SelectedIndex < 0 OrElse ComboBox2.SelectedIndex < 0 OrElse ComboBox3.SelectedIndex < 0 OrElse ComboBox4.SelectedIndex < 0 Then
            Mensaje("No ha elegido un Precio a eliminar")
            Exit Sub
        End If
        If MsgBox("¿Esta Seguro de Eliminar el Precio? " & TextBox3.Text & " de la Lista " & ComboBox1.Text, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            ' The prices that this screen saves are of customer type 1.
            If datos.Eliminar(Val(TextBox1.Tag), Val(ComboBox1.SelectedValue), Val(ComboBox3.SelectedValue), Val(ComboBox4.SelectedValue), Val(ComboBox2.SelectedValue),
                              TextBox3.Text, UsuCodigo, EmpCodigo, "1") Then
                Mensaje("El Precio se ha eliminado")
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("El Precio no se ha eliminado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every price of the product.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        If Val(TextBox1.Tag) = 0 Then Exit Sub
        If MsgBox("¿Esta Seguro de Eliminar todas las Listas del Producto? " & vbCrLf & TextBox2.Text, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            If datos.EliminarTodo(Val(TextBox1.Tag), UsuCodigo, EmpCodigo) Then
                Mensaje("Registros Eliminados")
                CargarGrilla()
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub
End Class
End Namespace
