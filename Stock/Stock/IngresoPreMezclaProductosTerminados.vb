' Windows Forms screen for entering and browsing production records, with a diagonal gradient
' background whose two colors are read from and saved to ElriVo.xml next to the running assembly.
' On Load, Texto creates the working DataTables, sets labels and hooks the Escape key, and then
' Nuevo clears the form and enters edit mode with today's date, the current branch and the current
' user. The navigation buttons move a CurrencyManager over dtCodigo, and AsignarDataBinds then
' loads the header of the selected code. Bindings are attached only long enough to copy values
' into the controls and are then removed. Buscar loads one record directly and sets CargarDatos,
' so the next navigation reloads the code list first.
#Region "Imports"
Imports JalreNix
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.ComponentModel


#End Region

Namespace Stock
Partial Public Class IngresoPreMezclaProductosTerminados
    Inherits System.Windows.Forms.Form
#Region "Gradient"



    ''' <summary>
    ''' Stores the picker colors in Color1 and Color2 as Color.Name strings, which _Closing writes
    ''' back to the XML file. A known color gives its name, and any other color gives its ARGB hex
    ''' string.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
     BottomRightColor.ColorChanged
        ' invalidate the client area so the control is redrawn
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub


    ''' <summary>
    ''' Fills the whole client area with a gradient running from TopLeftColor at the top-left to
    ''' BottomRightColor at the bottom-right, and never calls the base painter. The brush
    ''' constructor throws on an empty rectangle, such as a minimized form, and the empty Catch then
    ''' leaves the background unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch

        Finally
            ' The brush is still Nothing if its constructor threw, so it is disposed only when it
            ' was created.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so every size change needs a full repaint.
    ''' Errors from rebuilding the production grid style are ignored so that resizing cannot fail.
    ''' </summary>
    Private Sub IngresoProductosTerminados_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyleProduccion()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder that holds the running assembly. Only "add" entries under
    ''' configuration/Usuario with the keys named after the form plus Color1 and Color2 are used.
    ''' </summary>
    Private Sub Configuraciones()

        ' The settings file is expected in the same folder as the executing assembly's file.
        Dim ass As Assembly = Assembly.GetExecutingAssembly
        Dim CurrPath As String = ass.Location
        Dim PathApp As String = CurrPath
        PathApp = Path.GetDirectoryName(CurrPath)

        Dim doc As New FileInfo(PathApp & "\ElriVo.xml")

        'cargo el Xml 
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(doc.FullName)
        Dim n As XmlNode
        ' If the configuration or Usuario element is missing, the indexer returns Nothing and the
        ' loop throws. For a form named X, the keys matched are "XColor1" and "XColor2".
        For Each n In xmlDoc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(n.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(n.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It overwrites the value attribute of the existing Color1 and
    ''' Color2 entries for this form and saves the file. No entry is added when a key is absent, and
    ''' with no Try block any load or save error surfaces during closing.
    ''' </summary>
    Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ass As Assembly = Assembly.GetExecutingAssembly
        Dim CurrPath As String = ass.Location
        Dim PathApp As String = CurrPath
        PathApp = Path.GetDirectoryName(CurrPath)

        Dim doc As New FileInfo(PathApp & "\ElriVo.xml")

        'cargo el Xml 
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(doc.FullName)
        Dim n As XmlNode
        For Each n In xmlDoc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document, and all entries except these two are kept as they were
        ' loaded.
        xmlDoc.Save(doc.FullName)
    End Sub

#End Region

    ''' <summary>
    ''' Attached to KeyPress in Texto. Escape (ASCII 27) cancels while editing, which is the only
    ''' time cmdCancelar is enabled, and otherwise closes the form.
    ''' </summary>
    Private Sub Salir(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If cmdCancelar.Enabled = True Then
                Me.Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Texto must run first because it creates dtCodigo, dtDescripcion and dtDatos before Nuevo
    ''' resets the controls.
    ''' </summary>
    Private Sub IngresoProductosTerminados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Nuevo()
    End Sub
    ''' <summary>
    ''' Reloads the company's list of record codes only when CargarDatos is set, for example after
    ''' Buscar, and then clears the flag. Replacing dtCodigo with a new table gives BindingContext a
    ''' new CurrencyManager that starts at position 0.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentIngresoDerivadoProducto.DsRecorrerCodigo(Principal.EmpCodigo)
            Me.AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Header bindings are cleared before new ones are added, because binding the same property
    ''' twice throws. They are also cleared after loading, so the controls keep plain text that no
    ''' longer writes back to the tables.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''Cabeza
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.Label13.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label30.DataBindings.Clear()
        Me.Label88.DataBindings.Clear()
        Me.Label89.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Resets only the detail entry fields. The header fields and the production grid are left
    ''' unchanged.
    ''' </summary>
    Private Sub limpiarDetalle()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
    End Sub
    ''' <summary>
    ''' Browse mode: navigation and search are enabled, Grabar and Cancelar are disabled, and both
    ''' add/delete icon pairs are hidden. DeshabilitarBotones is its exact inverse.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Edit mode: navigation is locked, so the bound position cannot change while a record is being
    ''' entered.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Each move first refreshes the code list if needed and then rebinds the header to the row at
    ''' the new position.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        ' CurrencyManager clamps Position to the valid range, so Siguiente on the last row stays
        ' on that row. After a reload the position starts at 0, so this lands on row 1.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' On the first row the clamp keeps Position at 0.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' With 10 codes this selects index 9.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Also hides TextBox1, which holds the record code, and TxtMoneda2, the second rate, and gives
    ''' TxtMoneda3, 4, 6 and 7 five decimals.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label1.Text = "Proveedor"
        Label2.Text = "Comprobante"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda"
        Label6.Text = "Cotización"
        Label8.Text = "Producto"
        Label9.Text = "Cantidad Total"
        Label10.Text = "Cantidad"
        Label11.Text = "Comprobante"
        Label12.Text = "Orden Nº"
        Label15.Text = "Total"
        Label16.Text = "Costo Total"
        Label31.Text = "Sucursal"
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda6.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed
        Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed
        cmdModificar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        ' Load normally fires once per form instance, so the Escape handler is attached once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Resets every header and detail control, empties the production grid and sets Estado to 0.
    ''' </summary>
    Public Sub Limpiar()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''Cabeza
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.Fecha1.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda7.Text = ""
        dtProduccion.Rows.Clear()
        dgProduccion.DataSource = Nothing

        Me.Label13.Text = ""
        Me.Label19.Text = ""
        Me.Label20.Text = ""
        Me.Label30.Text = ""
        Me.Label88.Text = ""
        Me.Label89.Text = ""
        Estado = 0 'Estado libre
    End Sub
    ''' <summary>
    ''' TextBox1 is bound to the current dtCodigo row, so its Text already holds that row's code
    ''' when it is read on the next lines. Val turns an empty value into 0.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''Cabeza
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODINGRESOPROTER")) 'Codigo
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentIngresoDerivadoProducto.DsRecorrerDescripcion(Val(TextBox1.Text)) 'Descripcion
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Called after the branch Text and Tag are bound, so the branch validation logic runs on
        ' the loaded record as it would after user input.
        TextBox8_Validated(Nothing, Nothing)
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        ' The printer lookup that follows needs TextBox3.Tag already bound. Its condition ends in
        ' "AND IP", and the machine IP is passed as the value compared against that column,
        ' alongside the home branch and the voucher type.
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        'impresora
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                 " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP",
                                                 Principal.IpMaquina, Principal.EmpCodigo)
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMERO"))
        Me.Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Me.Label13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
        Label89.Visible = True
        Label91.Visible = True
        Me.Label88.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESUSUARIO")) 'Usuario
        Me.Label89.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAGRABACION"))
        ' DecimalMoneda reads TextBox6.Text, so it must run after the currency binding.
        ' DecimalCotizacion sets the rate precision before the rates are bound.
        Call DecimalMoneda()
        Call DecimalCotizacion()
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        ' After the values are copied, the bindings are detached. The rate texts are then passed
        ' through TextoSQL and the detail lines are loaded.
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargaDetalle()
    End Sub
    ''' <summary>
    ''' Same flow as AsignarDataBinds, except the code comes from the search result rather than the
    ''' dtCodigo position, so TextBox1 is not rebound.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''Cabeza
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentIngresoDerivadoProducto.DsRecorrerDescripcion(Val(parametro_busqueda)) 'Descripcion
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox8_Validated(Nothing, Nothing)
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        'impresora
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                 " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP",
                                                 Principal.IpMaquina, Principal.EmpCodigo)

        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMERO"))
        Me.Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Me.Label13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
        Call DecimalMoneda()
        Call DecimalCotizacion()
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        Label89.Visible = True
        Label91.Visible = True
        Me.Label88.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESUSUARIO")) 'Usuario
        Me.Label89.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAGRABACION"))
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargaDetalle()
    End Sub

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub


    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        AgregarProduccion()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalleProduccion()
    End Sub

    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(sender As Object, e As EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Public Sub Buscar()
        ' Searches this company's records joined with voucher type, supplier and branch, and shows
        ' date and branch columns.
        Call MdBuscador.Buscar_Tabla("PRODUCCIONPREMEZCLAINGRESOPRODUCTO IP " &
        "INNER JOIN TIPOCOMPROBANTE T ON IP.CODCOMPROBANTE = T.CODCOMPROBANTE " &
        "INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = IP.CODPROVEEDOR " &
        "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = IP.CODSUCURSAL",
                                          "LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))",
                                          "IP.CODINGRESOPROTER",
                                          "RTRIM(IP.NUMCOMPROBANTE) + ' - ' + RTRIM(T.NUMTIPOCOMPRO)",
                                          "Buscar Ingreso de Producción de Pre-Mezcla para Derivados",
                                          "IP.CODEMPRESA = ",
                                          "", "",
                                          "CONVERT(VARCHAR(10), IP.FECHACOMPROBANTE, 103)", "Fecha",
                                  "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal",
                                  "", "", "", "", "", "", 0, "100")
        ' A key of "0" is treated as no selection. Otherwise the chosen record is loaded and
        ' CargarDatos makes the next navigation reload the full code list.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
    ''' <summary>
    ''' Binds to the first row of the default currency, ordered by PRIORIDAD, so the values are
    ''' copied into the controls, then drops the bindings. Errors are swallowed, and the warning
    ''' shows whenever TextBox6 ends up empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim Ds As New DataSet
            Ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Me.Label13.DataBindings.Clear()
            Me.Label13.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.DESMONEDA")) 'Descripcion
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", Ds, "Table.CODMONEDA"))
            TextBox6.DataBindings.Clear()
            Me.Label13.DataBindings.Clear()
            Call DecimalMoneda()
            Call MonedaCotizacion()

        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same bind-then-detach copy for the purchase rates of the currency in TextBox6.Tag on the
    ''' date in Fecha1. An empty first rate, from either an error or missing data, triggers the
    ''' warning.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim DsCambio = New DataSet
        Try
            DsCambio = funcion.Moneda_Cotizacion(Principal.EmpCodigo, Val(TextBox6.Tag), Fecha1.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCambio, "Table.Cotizacion1Compra"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCambio, "Table.Cotizacion2Compra"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            Call DecimalCotizacion()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha" + " " + Fecha1.Text + " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A currency with 0 decimals rounds to whole units. Any other value uses CANDECIMALESIMPORTE,
    ''' so a currency with 2 decimals still gets CANDECIMALESIMPORTE places rather than 2.
    ''' </summary>
    Private Sub DecimalMoneda()
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)

        If decimales = 0 Then
            canDecimalesRedondeo = 0
        Else
            canDecimalesRedondeo = CANDECIMALESIMPORTE
        End If
        TxtMoneda5.TxtMonedaDecimales = canDecimalesRedondeo

    End Sub
    Private Sub DecimalCotizacion()
        ' The rate fields get CANDECIMALESIMPORTE places only when the company's decimal setting
        ' is on, and otherwise 0.
        If funcion.DecimalPrincipal(Principal.EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Defaults the branch to the logged-in branch and the user to the logged-in user. The
    ''' recording-date labels are hidden because a new record has no recording date yet.
    ''' </summary>
    Private Sub Nuevo()
        Me.Limpiar()
        TextBox8.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        TextBox8.Tag = Principal.SucCodigo

        Label30.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo,
                                                 Principal.EmpCodigo)
        Label89.Visible = False
        Label91.Visible = False
        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)
        Label88.Text = usuario
        Fecha1.Text = Now.ToShortDateString
        DeshabilitarBotones()
        ' Restores the caption with its Alt+G mnemonic, and focus starts on the branch field.
        Me.cmdGrabar.Text = "&Grabar"
        TextBox8.Focus()
    End Sub

End Class
End Namespace
