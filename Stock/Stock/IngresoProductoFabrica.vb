' Windows form for entering and browsing factory production receipts, with a gradient background
' whose two colours are read from and written back to ElriVo.xml beside the assembly. On load,
' Texto creates the shared tables and sets up labels, then Nuevo runs. Browsing keeps every
' receipt code in dtCodigo, whose CurrencyManager position picks the record, and AsignarDataBinds
' loads that record's header into dtDescripcion and then CargaDetalle. A search loads a record
' directly and sets CargarDatos, so the next navigation first realigns dtCodigo to the found code.
' Header fields are bound and then unbound, so after loading they hold plain copies rather than
' live bindings.
Imports System.Xml
Imports JalreNix
Imports System.IO
Namespace Stock
Partial Public Class IngresoProductoFabrica
    Inherits System.Windows.Forms.Form


#Region "configuraciones"

    ''' <summary>
    ''' Both colour pickers share this handler, and Refresh repaints the gradient at once with the
    ''' new colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' Colours are kept as names and read back with Funcion.AColor in Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area.
    ''' Any drawing exception is swallowed so painting never fails, and the brush is disposed in
    ''' Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim currentBrush As System.Drawing.Brush
        Try
            currentBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(currentBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not currentBrush Is Nothing Then
                currentBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is built from the current ClientRectangle, so after a resize the form is
    ''' refreshed to repaint it at the new size. Errors from restyling the production grid are
    ''' ignored.
    ''' </summary>
    Private Sub IngresoProductosTerminados_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyleProduccion()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the saved gradient colours from ElriVo.xml in the assembly's folder. The file must
    ''' contain a configuration element with a Usuario child; each add node there is matched on its
    ''' key attribute, and only the two colour keys change anything.
    ''' </summary>
    Private Sub Configuraciones()

        Dim assembly As Reflection.Assembly = _
            Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyFolder As String = Path.GetDirectoryName(assembly.Location)

        Dim fi As New FileInfo(assemblyFolder + "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.Load(fi.FullName)

        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "IngresoProduccionFabrica" Then

                End If
                If node.Attributes.GetNamedItem("key").Value = "IngresoProduccionFabricaColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "IngresoProduccionFabricaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the current gradient colours back into ElriVo.xml as colour names when the form
    ''' closes, then saves the whole document over the same file.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assembly As Reflection.Assembly = _
           Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyFolder As String = Path.GetDirectoryName(assembly.Location)

        Dim fi As New FileInfo(assemblyFolder + "\ElriVo.xml")

        Dim doc As New XmlDocument()
        ' A missing or malformed ElriVo.xml makes Load throw inside the Closing handler; nothing
        ' here catches it.
        doc.Load(fi.FullName)

        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then

                ' Keys written here are the IngresoProduccionFabrica keys that Configuraciones
                ' reads. Only existing add nodes are updated and none is created, so a missing key
                ' means that colour is not saved.
                If node.Attributes.GetNamedItem("key").Value = "IngresoProduccionFabricaColor1" Then
                    node.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = "IngresoProduccionFabricaColor2" Then
                    node.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If

            End If
        Next
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Esc (character 27) works in two ways: while editing, shown by cmdCancelar being enabled, it
    ''' cancels the edit; while browsing, it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 27
                If Me.cmdCancelar.Enabled = True Then
                    Cancelar()
                Else : Me.Close()
                End If

        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Texto must run before Nuevo because it creates the DataTables that later Rows.Clear calls
    ''' rely on.
    ''' </summary>
    Private Sub IngresoProductosTerminados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Runs before each navigation step. After Buscar, the shown record was loaded without moving
    ''' dtCodigo, so the code list is reloaded and its position is set to the row whose
    ''' CODINGRESOPROTER equals TextBox1. For example, with codes 12, 40 and 57 and a search result
    ''' of 57, the position becomes 2. If no row matches, the position stays at 0. The flag is then
    ''' reset, so this happens once per search.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            Dim codigoActual As Double = Val(TextBox1.Text)
            dtCodigo.Rows.Clear()
            ' A new table gets its own CurrencyManager starting at position 0, so it is moved to
            ' the record picked in Buscar before the navigation step is applied.
            dtCodigo = sentIngresoProductoFabrica.DsRecorrerCodigo(Principal.EmpCodigo)
            For i As Integer = 0 To dtCodigo.Rows.Count - 1
                If Val(dtCodigo.Rows(i)("CODINGRESOPROTER").ToString) = codigoActual Then
                    Me.BindingContext(dtCodigo).Position = i
                    Exit For
                End If
            Next
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Removes every header binding. AsignarDataBinds relies on this both before binding, so no
    ''' control gets a second Text binding, and after binding, to detach the copied values.
    ''' </summary>
    Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        Label13.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label30.DataBindings.Clear()
        Label88.DataBindings.Clear()
        Label89.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Clears only the detail entry fields and leaves the header untouched, so that another
    ''' production line can be typed for the same receipt.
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
    ''' Browse mode: navigation, new, search and delete are enabled; save and cancel are disabled.
    ''' The add and delete icons for detail lines are hidden. Salir reads cmdCancelar.Enabled to
    ''' tell this mode apart.
    ''' </summary>
    Sub HabilitarBotones()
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
    ''' Edit mode, the exact inverse of HabilitarBotones: only save and cancel are enabled, and the
    ''' detail add and delete icons are shown.
    ''' </summary>
    Sub DeshabilitarBotones()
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
    ''' Each navigation method realigns after a search, moves the dtCodigo position and reloads the
    ''' header and detail for the new position.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        ' CurrencyManager keeps the position within range, so on the last record this leaves it
        ' unchanged rather than failing.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()
        ' On the first record, position 0 stays at 0.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        VerificarDatos()
        ' With an empty code list, Count is 0 and the target is -1; the manager then holds no
        ' current row.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count() - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Creates the empty code, header and product tables, sets the caption texts and fonts, sets
    ''' the detail amount fields to 5 decimals, and hooks Esc handling to the form's KeyPress.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")

        Me.Label1.Text = "Proveedor"
        Me.Label2.Text = "Comprobante"
        Me.Label3.Text = "Número"
        Me.Label4.Text = "Fecha"
        Me.Label5.Text = "Moneda"
        Me.Label6.Text = "Cotización"
        Me.Label8.Text = "Producto"
        Me.Label9.Text = "Cantidad Total"
        Me.Label10.Text = "Cantidad"
        Me.Label11.Text = "Comprobante"
        Me.Label12.Text = "Orden Nº"
        Me.Label15.Text = "Total"
        Me.Label16.Text = "Costo Total"
        Me.Label31.Text = "Sucursal"

        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda6.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5

        ' TextBox1 carries the internal receipt code that navigation and search read, so it is
        ' kept hidden from the user.
        TextBox1.Visible = False
        TxtMoneda2.Visible = False

        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Me.Label88.ForeColor = Color.IndianRed
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Me.Label89.ForeColor = Color.IndianRed

        Me.cmdModificar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.cmdGrabar.Font = New System.Drawing.Font("Microsoft Sans Serif", 1, FontStyle.Regular)
        Me.cmdGrabar.ForeColor = Color.White

        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Resets every header and detail field, empties the production table, unbinds the grid and
    ''' sets estado back to 0.
    ''' </summary>
    Sub Limpiar()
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
        estado = 0
    End Sub

    ''' <summary>
    ''' Binds TextBox1 to dtCodigo to read the code at the current position, loads that receipt's
    ''' header into dtDescripcion and copies the header fields into the controls. The final
    ''' LimpiarDatabinds also detaches TextBox1, which is why every navigation step calls this
    ''' method again.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' Adding the binding pushes the current row's code into TextBox1 at once, and the next
        ' query reads it from there.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODINGRESOPROTER"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentIngresoProductoFabrica.DsRecorrerDescripcion(Val(TextBox1.Text))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Me.Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Called directly with Nothing for sender and e, so its logic runs on the sucursal that
        ' was just bound.
        TextBox8_Validated(Nothing, Nothing)

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' Finds the printer for this sucursal, comprobante and machine. The argument shape matches
        ' DecimalMoneda's call, with the filter passed as the key column, so the trailing IP
        ' column is compared with IpMaquina. Val turns an empty Tag into 0.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Me.Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        Me.Label89.Visible = True
        Me.Label91.Visible = True
        Me.Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Me.Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

        ' DecimalMoneda reads TextBox6.Text, so it has to run after the moneda binding above.
        ' Decimal places are set before the quotes are bound, so the quotes are formatted with
        ' them.
        Call DecimalMoneda()
        Call DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        ' Each binding has already copied its row value into the control. Clearing now leaves
        ' those values as plain text that edits will not write back into dtDescripcion.
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        CargaDetalle()
    End Sub

    ''' <summary>
    ''' Same loading steps as AsignarDataBinds, but the receipt code comes from the search result,
    ''' not from dtCodigo's position. TextBox1 is therefore not bound, and dtCodigo stays where it
    ''' was until VerificarDatos realigns it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentIngresoProductoFabrica.DsRecorrerDescripcion(Val(parametro_busqueda))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Me.Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox8_Validated(Nothing, Nothing)

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Me.Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        Me.Label89.Visible = True
        Me.Label91.Visible = True
        Me.Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Me.Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))


        Call DecimalMoneda()
        Call DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        CargaDetalle()

    End Sub

    ''' <summary>
    ''' These _1 handlers repeat the wired click handlers below; each one simply forwards to the
    ''' same action.
    ''' </summary>
    Private Sub cmdNuevo_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Buscar()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgregarProduccion()
    End Sub


    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs)
        EliminarDetalleProduccion()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        ' The cmdModificar button prints the current receipt; it does not start an edit.
        Imprimir()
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

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Hovering swaps a pair of icons: moving onto the first one shows the second, and leaving the
    ''' second restores the first. Only the second icon's click performs the action.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the generic search over production receipts joined with comprobante type, provider and
    ''' sucursal, filtered by company. It shows the provider name, the comprobante number, the date
    ''' in dd/mm/yyyy (style 103) and the sucursal.
    ''' </summary>
    Sub Buscar()

        MdBuscador.Buscar_Tabla("PRODUCCIONINGRESOPRODUCTOFABRICA IP INNER JOIN TIPOCOMPROBANTE T ON IP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = IP.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = IP.CODSUCURSAL", "LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", "IP.CODINGRESOPROTER", "RTRIM(IP.NUMCOMPROBANTE) + ' - ' + RTRIM(T.NUMTIPOCOMPRO)", "Buscar Ingreso de Producción ", "IP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), IP.FECHACOMPROBANTE, 103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", "", "", "", "", "", "", 0, "100")

        ' A key of "0" means nothing was chosen, and the current record is left as it was.
        ' Otherwise the chosen code is loaded and CargarDatos makes the next navigation realign to
        ' it.
        If Not MdBuscador.Campo_clave_tablas = "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If


    End Sub

    ''' <summary>
    ''' Copies the company's default currency from the first row of the returned DataSet by binding
    ''' and then unbinding, so TextBox6 keeps the number and its Tag keeps the code. Then it sets
    ''' decimals and loads the exchange rate for that currency. Errors are swallowed, and the user
    ''' is told only if no currency ended up in TextBox6.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try

            Dim ds As New DataSet

            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label13.DataBindings.Clear()

            Label13.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            TextBox6.DataBindings.Clear()
            Label13.DataBindings.Clear()

            Call DecimalMoneda()
            Call MonedaCotizacion()

        Catch

        Finally
            If TextBox6.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the purchase quotes for the currency code in TextBox6.Tag on the date in Fecha1, so
    ''' both must already be set. The values are copied from the first row by binding and then
    ''' unbinding. An empty TxtMoneda1 afterwards means no quote exists for that date, and a message
    ''' says so.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Dim ds As New DataSet

        Try

            ds = funcion.Moneda_Cotizacion(EmpCodigo, Val(TextBox6.Tag), Fecha1.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Compra"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Compra"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            Call DecimalCotizacion()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " & Fecha1.Text & " , por favor ingrese una", WinPopup1)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the currency's DECIMALES value by its number. Any non-zero value selects
    ''' CANDECIMALESIMPORTE, not the stored count: for example, 2 or 4 both give
    ''' CANDECIMALESIMPORTE, and only 0 gives whole numbers. The result is applied to the three
    ''' total fields.
    ''' </summary>
    Private Sub DecimalMoneda()

        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)

        If decimales = 0 Then
            canDecimalesRedondeo = 0
        Else
            canDecimalesRedondeo = CANDECIMALESIMPORTE
        End If

        TxtMoneda5.TxtMonedaDecimales = canDecimalesRedondeo
        TxtMoneda6.TxtMonedaDecimales = canDecimalesRedondeo
        TxtMoneda7.TxtMonedaDecimales = canDecimalesRedondeo

    End Sub

    ''' <summary>
    ''' Quote precision depends only on the company setting: CANDECIMALESIMPORTE places when
    ''' DecimalPrincipal is true, otherwise 0.
    ''' </summary>
    Private Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

End Class
End Namespace
