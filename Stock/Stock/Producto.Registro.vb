Imports System.IO

Namespace stock
''' <summary>
''' The core of the Producto screen (Archivos > Producto): its data classes, the list of the
''' company's products to move through, and new, change, save, cancel and delete; the rest of the
''' screen (the fields' lookups, the record's binding, the price grid) is in Producto.Validaciones.vb, Producto.Teclas.vb and Producto.Grilla.vb.
''' </summary>
Partial Public Class Producto

    Private Sub Producto_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        sentFuncion = New Funcion.Funcion
        conectar = sentFuncion
        ann = New Funcion.Sistema
        sentProducto = New SentProducto.Producto
        sentprecioventa = New SentPrecioVenta.PrecioVenta
        sentVentas = New SentVentas.Ventas
        sentiva = New SentIva.Iva
        ds = New DataSet
        DsMover = New DataSet
        dsdatos = New DataSet
        dtcodigo = New DataTable
        CargarDatos = True
        AddHandler KeyPress, AddressOf Salir
        texto()
        AsignarEventos(Me)
        Limpiar()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Escape closes the screen (KeyPreview is on).
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Private Sub texto()
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        CheckBox1.Text = "Activo"
        chkModificaPrecioNC.Text = "Modifica precio en N.C."
        KeyPreview = True
        ' TextBox1 holds the product's code, which the user does not type.
        TextBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Browsing: Grabar and Cancelar off, the rest on; DeshabilitarBotones is the opposite.
    ''' </summary>
    Private Sub HabilitarBotones()
        Habilitar(True)
    End Sub

    Private Sub DeshabilitarBotones()
        Habilitar(False)
    End Sub

    Private Sub Habilitar(ByVal navegar As Boolean)
        For Each b As Control In New Control() {cmdNuevo, cmdModificar, cmdEliminar, cmdbuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            b.Enabled = navegar
        Next
        cmdGrabar.Enabled = Not navegar
        cmdCancelar.Enabled = Not navegar
    End Sub

    ''' <summary>
    ''' Empties the boxes and the codes that their Tags hold.
    ''' </summary>
    Private Sub Limpiar()
        LimpiarDatabinds()
        For Each c As Control In Controls
            If TypeOf c Is TextBox OrElse TypeOf c Is TxtMoneda.TxtMoneda Then
                c.Text = ""
                c.Tag = 0
            End If
        Next
        For Each l As Label In New Label() {Label22, Label23, Label24, Label25, Label26, Label27, Label28, Label29, Label30, Label31, Label32, Label33, Label34, Label38, Label43}
            l.Text = ""
        Next
        For Each cuenta As TextConta.TxtConta In New TextConta.TxtConta() {TxtConta1, TxtConta2, TxtConta3}
            cuenta.Text = ""
            cuenta.Tag = 0
        Next
        CheckBox1.Checked = True
        chkModificaPrecioNC.Checked = False
        PictureBox1.Image = Nothing
        direccionImagen = ""
        DataGrid1.DataSource = Nothing
    End Sub

    Private Sub LimpiarDatabinds()
        For Each c As Control In Controls
            c.DataBindings.Clear()
        Next
    End Sub

    ''' <summary>
    ''' The codes of the company's products (ds "Table", dtcodigo the same table, which
    ''' BuscarProductos reads), read again only when CargarDatos is set.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtcodigo = sentProducto.DsRecorrerCodigo(EmpCodigo, 0, 0).Copy()
            dtcodigo.TableName = "Table"
            ds = SentTablas.TablaDatos.Conjunto(dtcodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' The product at the list's position, in the boxes.
    ''' </summary>
    Private Sub AsignarDataBinds()
        If dtcodigo.Rows.Count = 0 Then Exit Sub
        TextBox1.Text = dtcodigo.Rows(BindingContext(ds, "Table").Position)("CODPRODUCTO").ToString
        AsignarDataBindsBuscar(CLng(Val(TextBox1.Text)))
    End Sub

    Private Sub Mover(ByVal posicion As Integer)
        VerificarDatos()
        BindingContext(ds, "Table").Position = posicion
        AsignarDataBinds()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Mover(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Mover(BindingContext(ds, "Table").Position - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Mover(BindingContext(ds, "Table").Position + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Mover(BindingContext(ds, "Table").Count - 1)
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdbuscar.Click
        BuscarProductos()
    End Sub

    ''' <summary>
    ''' A new product starts active, entered today.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        Limpiar()
        DeshabilitarBotones()
        TextBox14.Text = funFecha()
        TextBox2.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        If Val(TextBox1.Text) = 0 Then Exit Sub
        DeshabilitarBotones()
        ' Grabar reads the caption to choose between insert and change.
        cmdGrabar.Text = "&Grabar Mod."
        TextBox3.Focus()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        Limpiar()
        CargarDatos = True
        VerificarDatos()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        If TextBox2.Text.Trim = "" Then
            Mensaje("El código no puede quedar en blanco!!!")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox3.Focus()
            Exit Sub
        End If
        Dim modifica As Boolean = cmdGrabar.Text = "&Grabar Mod."
        Dim grabado As Boolean
        If modifica Then
            grabado = sentProducto.ModificarFicha(CLng(Val(TextBox1.Text)), TextBox7.Tag, TextBox5.Tag, TextBox6.Tag, TextBox18.Text, EmpCodigo, TextBox19.Text, EmpCodigo,
                                                  TextBox10.Tag, TextBox8.Tag, TextBox11.Tag, TextBox9.Tag, TxtConta1.Tag, TxtConta2.Tag, TxtConta3.Tag, TextBox15.Tag,
                                                  UsuCodigo, EmpCodigo, TextBox3.Text, TextBox2.Text, TxtMoneda5.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                                  TextBox14.Text, TextBox4.Text, If(CheckBox1.Checked, 1, 0), TxtMoneda4.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, direccionImagen,
                                                  TextBox12.Tag, TextBox13.Text, TextBox16.Tag, If(chkModificaPrecioNC.Checked, 1, 0))
        Else
            grabado = sentProducto.Insertar(TextBox7.Tag, TextBox5.Tag, TextBox6.Tag, TextBox18.Text, EmpCodigo, TextBox19.Text, EmpCodigo,
                                            TextBox10.Tag, TextBox8.Tag, TextBox11.Tag, TextBox9.Tag, TxtConta1.Tag, TxtConta2.Tag, TxtConta3.Tag, TextBox15.Tag,
                                            UsuCodigo, EmpCodigo, TextBox3.Text, TextBox2.Text, TxtMoneda5.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                            TextBox14.Text, TextBox4.Text, If(CheckBox1.Checked, 1, 0), TxtMoneda4.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, direccionImagen,
                                            TextBox12.Tag, TextBox13.Text, TextBox16.Tag, 0, "")
        End If
        If Not grabado Then
            Mensaje(If(modifica, "Registro no se ha modificado", "El registro no se ha guardado"))
            Exit Sub
        End If
        Mensaje(If(modifica, "Registro Modificado", "Registro guardado correctamente"))
        Dim codigoBarra As String = TextBox2.Text.Trim
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        Limpiar()
        CargarDatos = True
        VerificarDatos()
        ' The product saved is shown again.
        Dim codigo As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", codigoBarra, EmpCodigo)
        For i As Integer = 0 To dtcodigo.Rows.Count - 1
            If CLng(dtcodigo.Rows(i)("CODPRODUCTO")) = codigo Then Mover(i)
        Next
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        If Val(TextBox1.Text) = 0 Then Exit Sub
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Esta seguro de eliminar el producto " & TextBox3.Text.Trim & "?"
        msg.ShowDialog()
        If msg.DialogResult = DialogResult.Yes Then
            If sentProducto.Eliminar(CLng(Val(TextBox1.Text)), TextBox2.Text, TextBox4.Text, TextBox3.Text, TextBox5.Text, TextBox6.Text, TextBox7.Text, UsuCodigo, EmpCodigo) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' The costs are shown with the decimals of the product's currency: none for a currency without
    ''' decimals (MONEDA.DECIMALES 0), the company's otherwise.
    ''' </summary>
    Private Sub DecimalMoneda()
        decimales = CInt(Val(CANDECIMALESIMPORTE))
        candecimales = If(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox11.Tag & ""), EmpCodigo) = "0", 0, decimales)
        For Each importe As TxtMoneda.TxtMoneda In New TxtMoneda.TxtMoneda() {TxtMoneda4, TxtMoneda5, TxtMoneda6}
            importe.TxtMonedaDecimales = candecimales
        Next
    End Sub

    ''' <summary>
    ''' The price grid shows the prices in the company's main currency (MONEDA1): its rate is the
    ''' rate that CargarGrilla divides by.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim dscotizacion As DataSet = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(Val(MONEDA1)), Now)
        TxtMoneda7.DataBindings.Clear()
        If dscotizacion.Tables.Count > 0 AndAlso dscotizacion.Tables(0).Rows.Count > 0 Then
            TxtMoneda7.TextoSQL(dscotizacion.Tables(0).Rows(0)("Cotizacion1Venta").ToString)
        Else
            TxtMoneda7.TextoSQL("1")
        End If
    End Sub
End Class
End Namespace
