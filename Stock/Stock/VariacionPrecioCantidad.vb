' Maintains each product's sale prices by price list, currency, priority, branch and starting
' quantity, in a Windows Forms window with a gradient background. Products are walked through a
' binding position over a table of product codes, or picked with the lookup dialog. Each move
' rebinds the product, reloads its price rows into the grid and clears the detail fields. Clicking
' a grid row copies that row's list, currency, quantity and gross prices into the detail fields
' and sets the modificar flag. Saving divides the gross price by the product's tax coefficient
' before inserting, then reloads the grid. Gradient colours are read from, and written back to, an
' XML settings file beside the executing assembly.
Imports System.ComponentModel
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Math
Namespace Stock
Partial Public Class VariacionPrecioCantidad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object for prices: it supplies the product code list, a product's description
    ''' row and its price rows, and performs inserts and deletions; every call made to it here
    ''' passes Principal.EmpCodigo.
    ''' </summary>
    Dim MantenimientoPrecio As New sentMantenimientoPrecio.PrecioCantidad
    ''' <summary>
    ''' True means the product code table must be fetched again on the next VerificarDatos call. It
    ''' starts True so the first load fetches, and Eliminar and Cancelar set it back to True to
    ''' force a refresh.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names captured in ColorChanged and written to the settings file by _Closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' TEXT_ANTERIOR and anterior_prioridad are captured from TxtMoneda1 and TextBox7 at the end of
    ''' a grid-row click; TEXT_ACTUAL and actual_prioridad follow every text change of those same
    ''' boxes.
    ''' </summary>
    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String
    Dim anterior_prioridad As String
    Dim actual_prioridad As String
    ''' <summary>
    ''' dtCodigo holds the product codes walked by the navigation buttons, and dtDescripcion holds
    ''' the barcode and description of the current product. Both are created in texto, which must
    ''' run before VerificarDatos, because that method and the bind methods clear their rows first.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Price rows of the current product as returned by CargarPrecio, with the gross columns
    ''' recomputed in CargarGrilla before binding.
    ''' </summary>
    Private dt As DataTable
    Private condicion_guardar As Boolean
    ''' <summary>
    ''' Passed to Insertar; GrabarPrecio sets it to 0 before each insert.
    ''' </summary>
    Private estado_generacion As Integer
    ''' <summary>
    ''' Decimal places for TxtMoneda1, chosen by DecimalMoneda from the currency's DECIMALES
    ''' setting.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' listabase, porcentaje and redondeo hold the base list, percentage and rounding of the chosen
    ''' price list. GrabarPrecio reads them and passes them to Insertar as strings.
    ''' </summary>
    Private listabase As String
    Private porcentaje As String
    Private redondeo As String
    ''' <summary>
    ''' Is 0 while a new price is being entered and 1 once a grid row has been loaded into the
    ''' detail fields. TextBox1_Validated does the full product lookup and default filling only when
    ''' it is 0. Limpiar, NuevoPrecio and the start of a grid click reset it.
    ''' </summary>
    Private modificar As Integer = 0

    ''' <summary>
    ''' Clears the controls and applies the saved gradient colours. The tables and captions are set
    ''' up later, in the Load handler, so nothing here may touch dtCodigo or dtDescripcion. If the
    ''' settings file cannot be loaded, Configuraciones throws and the form is not created.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        'Agregado por mi 
        Principal.AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints so the new gradient shows at once, then keeps the colours' names for _Closing to
    ''' persist.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles TopLeftColor.ColorChanged _
        , BottomRightColor.ColorChanged
        ' Repaint the form.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area.
    ''' Any painting error is swallowed and the background is left as it is; the brush is disposed
    ''' in Finally either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground _
        (ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Fill the background with a gradient.
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush _
                (ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid style and repaints, because the gradient is computed from ClientRectangle
    ''' and must be redrawn for the new size. A failure in DGStyle is ignored so that the repaint
    ''' still happens.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ' Load the settings when the form is created.
    Private Sub Configuraciones()
        ' Reads ElriVo.xml from the folder of the executing assembly. For each add node under
        ' configuration/Usuario whose key is this form's Name followed by Color1 or Color2, it
        ' sets the matching gradient colour by name from the value attribute. Keys for other forms
        ' are skipped. A missing configuration or Usuario element, or an add node without a key or
        ' value attribute, makes this throw.
        Dim ThisAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ThisAssemblyPath As String = ThisAssembly.Location
        Dim DirectoryPath As String
        DirectoryPath = System.IO.Path.GetDirectoryName(ThisAssemblyPath)
        Dim File As New IO.FileInfo(DirectoryPath & "\ElriVo.xml")

        Dim DOM As New Xml.XmlDocument
        ' With no resolver, the document does not fetch any external DTD or entity while loading.
        DOM.XmlResolver = Nothing
        DOM.Load(File.FullName)

        For Each XML_NODO As Xml.XmlNode In DOM("configuration")("Usuario")
            If XML_NODO.Name = "add" Then
                If XML_NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(XML_NODO.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If XML_NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(XML_NODO.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current colour names back into the same key/value nodes read by Configuraciones
    ''' and saves the file. Keys not already present are not added, so a form whose keys are missing
    ''' from the file never gets its colours stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ThisAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ThisAssemblyPath As String = ThisAssembly.Location
        Dim DirectoryPath As String
        DirectoryPath = System.IO.Path.GetDirectoryName(ThisAssemblyPath)
        Dim File As New IO.FileInfo(DirectoryPath & "\ElriVo.xml")

        Dim DOM As New Xml.XmlDocument
        DOM.XmlResolver = Nothing
        DOM.Load(File.FullName)

        For Each XML_NODO As Xml.XmlNode In DOM("configuration")("Usuario")
            If XML_NODO.Name = "add" Then
                If XML_NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    XML_NODO.Attributes.GetNamedItem("value").Value = color1

                End If
                If XML_NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    XML_NODO.Attributes.GetNamedItem("value").Value = color2

                End If
            End If
        Next

        DOM.Save(File.FullName)

    End Sub
    ''' <summary>
    ''' Closes the form on Esc (character 27); texto hooks it to the form's KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()

    End Sub

    ''' <summary>
    ''' Enables deletion, search and the four navigation buttons; DeshabilitarBotones turns the same
    ''' six off and is used by Nuevo.
    ''' </summary>
    Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Fetches the product code list only when CargarDatos is set, then binds the current product
    ''' and clears the flag. This lets the navigation methods call it every time without fetching
    ''' again. dtCodigo must already exist (see texto).
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then

            dtCodigo.Rows.Clear()
            dtCodigo = MantenimientoPrecio.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    'METODOS DE LA BARRA
    Sub Limpiar()
        ' Clears the product and detail text boxes and labels, resets modificar and detaches the
        ' grid from its data and style; the three price boxes are cleared separately by
        ' LimpiarDetPrecio.
        TextBox1.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        modificar = 0
        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()
    End Sub
    ''' <summary>
    ''' Creates the three working tables, sets captions, access keys and tooltips, and hooks Esc
    ''' handling. It must run before any data loading, because dtCodigo and dtDescripcion are
    ''' cleared before use elsewhere.
    ''' </summary>
    Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")

        Label1.Text = "Producto" & "*"
        Label6.Text = "Sucursal" & "*"
        Label7.Text = "Tipo Lista" & "*"
        Label14.Text = "Moneda" & "*"
        Label12.Text = "Prioridad" & "*"
        Label10.Text = "Precio Venta"
        Label19.Text = "Precio Venta Caja"
        Label20.Text = "Desde Cantidad"

        ' The leading & makes the first letter of each caption an Alt access key.
        cmdEliminar.Text = "&" & "Eliminar"
        cmdbuscar.Text = "&" & "Buscar"
        cmdPrimero.Text = "&" & "Primero"
        cmdAnterior.Text = "&" & "Anterior"
        cmdSiguiente.Text = "&" & "Siguiente"
        cmdUltimo.Text = "&" & "Ultimo"

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Precios"
        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' The order matters: texto creates the tables that VerificarDatos fills, and VerificarDatos
    ''' binds the first product and loads its prices.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    ''' <summary>
    ''' Each navigation click moves the product position and then reopens the detail fields for
    ''' input.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Starts a fresh entry: it disables navigation and deletion, clears everything and puts focus
    ''' on the search button. Any error shows a generic message.
    ''' </summary>
    Sub Nuevo()
        Try

            DeshabilitarBotones()

            Limpiar()
            cmdbuscar.Focus()

        Catch ex As Exception
            Dim Mensaje As String = "Ha ocurrido un error grave!!"
            Principal.Mensaje(Mensaje)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes every price list of the current product (TextBox1.Tag)
    ''' through EliminarTodo. On success, CargarDatos is forced True so the code list is fetched
    ''' again, and the first product is rebound and its grid reloaded. On failure nothing is
    ''' cleared.
    ''' </summary>
    Sub Eliminar()
        Dim Mensaje As String
        If MsgBox("¿Esta Seguro de Eliminar todas las Listas del Producto? " & vbCrLf & Label2.Text, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            If MantenimientoPrecio.EliminarTodo(Val(TextBox1.Tag), Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje = "Registros Eliminados"
                Principal.Mensaje(Mensaje)
                CargarGrilla()
                HabilitarBotonesDet()
                TextBox6.Focus()
            Else
                Mensaje = "Registro no fue Eliminado"
                Principal.Mensaje(Mensaje)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns to browsing: the product code becomes editable, the buttons are enabled, and the
    ''' code list is fetched again with the first product rebound.
    ''' </summary>
    Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' The navigation methods call VerificarDatos first so the code table is loaded, move the
    ''' CurrencyManager of dtCodigo, then rebind. The manager keeps Position within 0 to Count-1.
    ''' Anterior on the first row or Siguiente on the last row therefore leaves the position
    ''' unchanged and just reloads the same product.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub
    Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub
    Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row; with three products the position becomes 2.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub
    Private Sub Buscar()
        ' Opens the product lookup; a nonzero Campo_clave_tablas means a product was chosen. The
        ' chosen key becomes TextBox1.Tag and the product's barcode, description and prices are
        ' loaded. Branch defaults to Principal.SucCodigo and currency to Principal.MONEDA1, with
        ' the currency's internal code looked up from its number into TextBox9.Tag.
        MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")

        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)

            TextBox5.Tag = Principal.SucCodigo
            TextBox5.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            Label13.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)

            TextBox9.Tag = Principal.funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Principal.MONEDA1, Principal.EmpCodigo)
            TextBox9.Text = Principal.MONEDA1
            Label4.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Principal.MONEDA1, Principal.EmpCodigo)
            TextBox5.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Binds to the product at the current dtCodigo position: the Tag binding pushes that row's
    ''' CODPRODUCTO into TextBox1.Tag, which is then used to fetch the product's barcode and
    ''' description. Adding a binding copies the current row's value into the control property.
    ''' Clearing the bindings afterwards keeps those values but detaches the controls, so later
    ''' typing does not flow back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = MantenimientoPrecio.DsRecorrerDescripcion(Val(TextBox1.Tag), Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        ' The price grid is then reloaded for the new Tag, and the detail fields are cleared and
        ' reopened.
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds but takes the product code directly, from the lookup or from
    ''' TextBox1.Tag, so the dtCodigo position is neither used nor moved.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        dtDescripcion.Rows.Clear()
        dtDescripcion = MantenimientoPrecio.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()

    End Sub

    ''' <summary>
    ''' The code boxes share this filter: characters absent from Principal.StringCadena are
    ''' swallowed, so Enter and '*' act only if that string contains them. Enter moves to the price
    ''' list box. '*' opens the product lookup unless the box is read-only; a chosen product fills
    ''' code, barcode and description, and its prices load later in TextBox1_Validated.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 And TextBox1.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps ahead to the price list box; '*' opens the branch lookup when the box is
    ''' editable.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 And TextBox5.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label13.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to the currency box; '*' opens the price list lookup when the box is
    ''' editable.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 And TextBox6.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Listas de Precios")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label3.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps to the price box. Unlike the other code boxes, '*' opens the priority lookup
    ''' even when the box is read-only.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda1.Focus()

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Prioridad de Precios")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the price. '*' opens the currency lookup only when the box is editable.
    ''' HabilitarBotonesDet keeps this box read-only, so its value normally comes from the price
    ''' list (TextBox6_Validated) or from the defaults.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 42 And TextBox9.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label4.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The price boxes use the same character filter. Enter moves from price to box price to
    ''' quantity, and Enter in the quantity box saves.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda5.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter here is the keyboard path to GrabarPrecio.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                GrabarPrecio()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys (38 Up, 40 Down) walk a fixed cycle: TextBox1, TextBox5, TextBox6, TextBox9,
    ''' TextBox7, TxtMoneda1, TxtMoneda4, TxtMoneda5, then back to TextBox1. Up from TextBox1 goes
    ''' to TxtMoneda1 and Up from TextBox5 to the search button, so the two directions are not
    ''' mirror images at the ends.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda1.Focus()
            Case 40
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38
                cmdbuscar.Focus()
            Case 40
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox5.Focus()
            Case 40
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
            Case 40
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox6.Focus()
            Case 40
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox7.Focus()
            Case 40
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda1.Focus()
            Case 40
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda4.Focus()
            Case 40
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' When a new price is being entered (modificar = 0), the typed barcode is validated
        ' against PRODUCTOS, the product and its prices are loaded by code, and branch and
        ' currency get the same defaults as in Buscar. After a grid row was loaded (modificar =
        ' 1), the box is only reset to the barcode stored for TextBox1.Tag, and whatever was typed
        ' is replaced.
        If modificar = 0 Then

            Dim Mensaje As String = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox1, Me.Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", Principal.EmpCodigo)
            Principal.Mensaje(Mensaje)

            AsignarDataBindsBuscar(Val(TextBox1.Tag))

            TextBox5.Tag = Principal.SucCodigo
            TextBox5.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            Label13.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)

            TextBox9.Tag = Principal.funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Principal.MONEDA1, Principal.EmpCodigo)
            TextBox9.Text = Principal.MONEDA1
            Label4.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Principal.MONEDA1, Principal.EmpCodigo)

            TextBox6.Focus()
        Else
            TextBox1.Text = Principal.funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox1.Tag), Principal.EmpCodigo)
        End If


    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        ' Validates the branch against SUCURSAL and shows whatever message the validation returns.
        Dim Mensaje As String = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox5, Me.Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo)
        Principal.Mensaje(Mensaje)

    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        Dim Mensaje As String = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox6, Me.Label3, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", Principal.EmpCodigo)
        Principal.Mensaje(Mensaje)

        ' For a positive list code, the list's currency is pulled in: CODMONEDA from TIPOLISTA
        ' goes to TextBox9.Tag, followed by that currency's number and description. If the list's
        ' currency code comes back 0, the user is told, the currency fields are cleared and focus
        ' returns to the list box.
        If TextBox6.Tag > 0 Then

            TextBox9.Tag = Principal.funcion.Descripcion_Tabla("CODMONEDA", "TIPOLISTA", "CODLISTA", TextBox6.Tag, Principal.EmpCodigo)
            TextBox9.Text = Principal.funcion.Descripcion_Tabla("RTRIM(NUMMONEDA)", "MONEDA", "CODMONEDA", TextBox9.Tag, Principal.EmpCodigo)
            Label4.Text = Principal.funcion.Descripcion_Tabla("RTRIM(DESMONEDA)", "MONEDA", "CODMONEDA", TextBox9.Tag, Principal.EmpCodigo)

            If TextBox9.Tag = 0 Then
                Mensaje = "La Lista seleccionada. No tiene una moneda asignada, Verifique..."
                Principal.Mensaje(Mensaje)
                TextBox9.Text = ""
                Label4.Text = ""
                TextBox6.Focus()
            Else

            End If
        Else

        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        Dim Mensaje As String = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox7, Me.Label5, "CODPRIORIDAD", "PRECIOPRIORIDAD", "DESPRIORIDAD", "NUMPRIORIDAD", Principal.EmpCodigo)
        Principal.Mensaje(Mensaje)

    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        Dim Mensaje As String = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox9, Me.Label4, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo)
        Principal.Mensaje(Mensaje)

        ' Validating the currency also resets the price box's decimal places to match it.
        DecimalMoneda()

    End Sub
    ''' <summary>
    ''' Loads the product's price rows and fills in the gross prices. Each net price and box price
    ''' is multiplied by COHEFICIENTE, then rounded to 0 places when the row's DECIMALES is 0 and to
    ''' 5 places otherwise. For example, net 10.4 with coefficient 1.21 gives 12.584, stored as 13
    ''' with no decimals or 12.58400 otherwise. Math.Round on Decimal rounds halves to even, so 12.5
    ''' becomes 12.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = MantenimientoPrecio.CargarPrecio(Val(TextBox1.Tag), CInt(Principal.CANDECIMALESIMPORTE), Principal.EmpCodigo)
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            ' Converting a column with CType to Decimal throws if the value is DBNull, so every
            ' row needs a net price, a box price, DECIMALES and COHEFICIENTE.
            dt.Rows(i)("PRECIOVENTANETO") = CType(dt.Rows(i)("PRECIOVENTANETO"), Decimal)
            If CType(dt.Rows(i)("DECIMALES"), Integer) = 0 Then
                dt.Rows(i)("PRECIOVENTABRUTO") = CType(System.Math.Round(Decimal.Multiply(CType(dt.Rows(i)("PRECIOVENTANETO"), Decimal), CType(dt.Rows(i)("COHEFICIENTE"), Decimal)), 0), Decimal)
            Else
                dt.Rows(i)("PRECIOVENTABRUTO") = CType(System.Math.Round(Decimal.Multiply(CType(dt.Rows(i)("PRECIOVENTANETO"), Decimal), CType(dt.Rows(i)("COHEFICIENTE"), Decimal)), 5), Decimal)
            End If
            dt.Rows(i)("PRECIOVENTACAJA") = CType(dt.Rows(i)("PRECIOVENTACAJA"), Decimal)
            If CType(dt.Rows(i)("DECIMALES"), Integer) = 0 Then
                dt.Rows(i)("PRECIOVENTABRUTOCAJA") = CType(System.Math.Round(Decimal.Multiply(CType(dt.Rows(i)("PRECIOVENTACAJA"), Decimal), CType(dt.Rows(i)("COHEFICIENTE"), Decimal)), 0), Decimal)
            Else
                dt.Rows(i)("PRECIOVENTABRUTOCAJA") = CType(System.Math.Round(Decimal.Multiply(CType(dt.Rows(i)("PRECIOVENTACAJA"), Decimal), CType(dt.Rows(i)("COHEFICIENTE"), Decimal)), 5), Decimal)
            End If
        Next i
        ' The grid is bound only when it is visible and a barcode is shown; an empty result
        ' removes both style and data. DataGridCell takes (row, column), so the cursor lands on
        ' the first cell of the last row, for example row 4 when there are five prices.
        If dGPrecio.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGPrecio.DataSource = dt
                Dim Columna As Integer = dt.Rows.Count - 1
                Dim Celda As New DataGridCell(Columna, 0)
                dGPrecio.CurrentCell = Celda
            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If

        End If
        cmdbuscar.Focus()
    End Sub

    ''' <summary>
    ''' Shows the grid. CargarGrilla binds nothing while the grid is hidden, so prices appear only
    ''' after the next reload.
    ''' </summary>
    Public Sub Grilla()
        If dGPrecio.Visible = True Then Exit Sub
        dGPrecio.Visible = True
    End Sub
    ''' <summary>
    ''' Builds the grid's only table style, which applies only to a table whose TableName is
    ''' RESULTADO. The order of the columns added here fixes the indexes dGPrecio_MouseUp reads: 0
    ''' list, 2 currency, 5 gross price, 7 gross box price, 12 quantity. Adding, removing or
    ''' reordering columns shifts those indexes.
    ''' </summary>
    Private Sub DGStyle()

        Dim TableStyle As New DataGridTableStyle
        Dim CS1 As DataGridTextBoxColumn

        TableStyle.MappingName = "RESULTADO"
        TableStyle.AlternatingBackColor = Color.LightGray
        ' Data Grid Column 1
        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "NUMLISTA"
            .HeaderText = "Tipo Lista"
            .Width = 60
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "DESLISTA"
            .HeaderText = "Tipo Lista de Precios"
            .Width = 120
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "NUMMONEDA"
            .HeaderText = "Moneda"
            .Width = 100
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "NUMPRIORIDAD"
            .HeaderText = "Prioridad"
            .Width = 100
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "PRECIOVENTANETO"
            .HeaderText = "Precio Neto"
            .Width = 120
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "PRECIOVENTABRUTO"
            .HeaderText = "Precio Bruto"
            .Width = 120
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "PRECIOVENTACAJA"
            .HeaderText = "Precio Neto Caja"
            .Width = 120

        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "PRECIOVENTABRUTOCAJA"
            .HeaderText = "Precio Bruto Caja"
            .Width = 120

        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "NUMLISTA1"
            .HeaderText = "Tipo Lista"
            ' A width of 0 hides this column while keeping its place in the index order.
            .Width = 0
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "DESLISTA1"
            .HeaderText = "Tipo List.Base de Precios"
            .Width = 120
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "PORCENTAJE"
            .HeaderText = "Porcentaje"
            .Width = 80
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "REDONDEO"
            .HeaderText = "Redondeo"
            .Width = 80
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        CS1 = New DataGridTextBoxColumn
        With CS1
            .MappingName = "CANTIDAD"
            .HeaderText = "Cantidad"
            .Width = 80
        End With
        TableStyle.GridColumnStyles.Add(CS1)

        TableStyle.SelectionBackColor = Color.PaleGreen
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(TableStyle)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Precios"
    End Sub
    ''' <summary>
    ''' Loads the clicked price row into the detail fields for editing. modificar is reset first and
    ''' set to 1 only after the fields are filled, so an exception before that point leaves it 0.
    ''' The branch is always the user's own branch, and the internal codes of list, currency and
    ''' priority are looked up from the numbers shown.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            modificar = 0
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Exit Sub still runs the Finally block, so focus moves to the price box, but the
            ' values captured after the Try block are not updated.
            If hti.Row = -1 Then Exit Sub
            TextBox6.Text = dGPrecio.Item(hti.Row, 0)
            TextBox9.Text = dGPrecio.Item(hti.Row, 2)

            ''Asigna nombre  de Sucursal
            TextBox5.Tag = Principal.SucCodigo
            Label13.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, Principal.EmpCodigo)

            TextBox6.Tag = Principal.funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", Me.TextBox6.Text, Principal.EmpCodigo)
            Label3.Text = Principal.funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox6.Text.Trim, Principal.EmpCodigo)

            TextBox9.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox9.Text, Principal.EmpCodigo)
            Label4.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox9.Text, Principal.EmpCodigo)

            ' The priority is not taken from the row; its code is looked up from whatever TextBox7
            ' currently shows.
            TextBox7.Tag = Principal.funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", Me.TextBox7.Text, Principal.EmpCodigo)
            Label5.Text = Principal.funcion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox7.Text, Principal.EmpCodigo)

            TxtMoneda5.Text = dGPrecio.Item(hti.Row, 12)

            modificar = 1
            ' The decimal places are set from the currency before the prices are written. TextoSQL
            ' receives the gross values (columns 5 and 7), which GrabarPrecio converts back to
            ' net.
            DecimalMoneda()
            TxtMoneda1.TextoSQL(CDec(dGPrecio.Item(hti.Row, 5)))
            TxtMoneda4.TextoSQL(CDec(dGPrecio.Item(hti.Row, 7)))

            dGPrecio.Select(hti.Row)
            cmdSiguiente.Enabled = True
            TextBox5.ReadOnly = True
            TextBox6.ReadOnly = True
            TextBox9.ReadOnly = True
            TxtMoneda1.ReadOnly = False
            TxtMoneda4.ReadOnly = False

        Catch ex As Exception
            ' Errors are shown as the full exception text, and Finally still moves focus to the
            ' price.
            MsgBox(ex.ToString)
        Finally
            TxtMoneda1.Focus()
        End Try

        TEXT_ANTERIOR = TxtMoneda1.Text
        anterior_prioridad = TextBox7.Text
    End Sub
    ''' <summary>
    ''' Saves one price line. List, currency and price are required, and an empty box price is
    ''' stored as 0. The product's IVA code decides the tax. With a positive percentage, the typed
    ''' gross prices are divided by the IVA coefficient and rounded to 5 places: 121 with
    ''' coefficient 1.21 gives 100.00000, and a box price of 60.5 gives 50.00000. Otherwise they are
    ''' stored as typed.
    ''' </summary>
    Public Sub GrabarPrecio()
        If TextBox6.Text.Trim = "" Then
            Dim Mensaje As String = "Ingrese un Tipo de Lista"
            Principal.Mensaje(Mensaje)
            TextBox6.Focus()
            Exit Sub
        End If
        If TextBox9.Text.Trim = "" Then
            Dim Mensaje As String = "Ingrese una Moneda"
            Principal.Mensaje(Mensaje)
            TextBox9.Focus()
            Exit Sub

        End If
        If TxtMoneda1.Text.Trim = "" Then
            Dim Mensaje As String = "Ingrese un Precio"
            Principal.Mensaje(Mensaje)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        Dim Codigo As Long
        Dim COHEF As Decimal
        Dim MONTO As Decimal
        Dim MONTO_VENTACAJA As Decimal
        Codigo = Principal.funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, Principal.EmpCodigo)

        If Principal.funcion.Validar_Tabla("PORCENTAJEIVA", "IVA", "CODIVA", Codigo, Principal.EmpCodigo) > 0 Then
            COHEF = Principal.funcion.Descripcion_Tabla("''), (COHEFICIENTE", "IVA", "CODIVA", Codigo, Principal.EmpCodigo)
            MONTO = System.Math.Round(Decimal.Divide(CType(TxtMoneda1.Text, Decimal), COHEF), 5)
            MONTO_VENTACAJA = System.Math.Round(Decimal.Divide(CType(TxtMoneda4.Text, Decimal), COHEF), 5)
        Else
            MONTO = TxtMoneda1.Text
            MONTO_VENTACAJA = TxtMoneda4.Text
        End If
        ' The chosen list's base list, percentage and rounding are read fresh at each save and
        ' sent with the insert.
        listabase = Principal.funcion.Descripcion_Tabla("CODLISTABASE", "TIPOLISTA", "CODLISTA", TextBox6.Tag, Principal.EmpCodigo)
        porcentaje = Principal.funcion.Descripcion_Tabla("PORCENTAJE", "TIPOLISTA", "CODLISTA", TextBox6.Tag, Principal.EmpCodigo)
        redondeo = Principal.funcion.Descripcion_Tabla("REDONDEO", "TIPOLISTA", "CODLISTA", TextBox6.Tag, Principal.EmpCodigo)

        estado_generacion = 0

        ' Each code goes through Val and is sent as a number, while the quantity is passed as raw
        ' text. On success the grid reloads and the detail fields clear for the next price. On
        ' failure the fields are kept so they can be corrected.
        If MantenimientoPrecio.Insertar(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox7.Tag), Val(TextBox5.Tag), MONTO, listabase, porcentaje, redondeo, Principal.UsuCodigo, Principal.EmpCodigo, estado_generacion, MONTO_VENTACAJA, TxtMoneda5.Text) = True Then
            Dim Mensaje As String = "Se ha guardado correctamente el Precio"
            Principal.Mensaje(Mensaje)

            CargarGrilla()
            NuevoPrecio()
            HabilitarBotones()
        Else

            Dim Mensaje As String = "El Precio no se ha guardado"
            Principal.Mensaje(Mensaje)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clears only the detail part (branch, list, currency, priority and the three price boxes) and
    ''' leaves the product in place.
    ''' </summary>
    Public Sub LimpiarDetPrecio()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
    End Sub

    ''' <summary>
    ''' Prepares entry of another price for the same product, and does nothing when no product is
    ''' shown. The currency box stays read-only and modificar returns to 0.
    ''' </summary>
    Public Sub NuevoPrecio()

        If TextBox1.Text = "" Then

            Exit Sub
        End If
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        modificar = 0
        LimpiarDetPrecio()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the single price identified by product, list, currency,
    ''' priority, branch, the price box's base value and the quantity. The checks for an empty price
    ''' and product run only after the user answers Yes.
    ''' </summary>
    Public Sub EliminarPrecio()
        If MsgBox("¿Esta Seguro de Eliminar el Precio? " & TxtMoneda1.Text & " de la Lista " & TextBox6.Text, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            Dim Mensaje As String
            If TxtMoneda1.Text = "" Then
                Mensaje = "No ha elegido un Precio a eliminar"
                Principal.Mensaje(Mensaje)
                Exit Sub
            End If
            If TextBox1.Text = "" Then
                Mensaje = "No ha seleccionado una producto"
                Principal.Mensaje(Mensaje)
                Exit Sub
            End If
            If MantenimientoPrecio.Eliminar(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox7.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda5.Text, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Mensaje = "El Precio se ha eliminado"
                Principal.Mensaje(Mensaje)
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje = "El Precio no se ha eliminado"
                Principal.Mensaje(Mensaje)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares the currency's DECIMALES as text: exactly "0" gives 0 places, and any other value
    ''' uses Principal.CANDECIMALESIMPORTE. Only TxtMoneda1 is adjusted here.
    ''' </summary>
    Public Sub DecimalMoneda()

        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox9.Tag), Principal.EmpCodigo) = "0" Then
            canDecimales = 0

        Else
            canDecimales = CInt(Principal.CANDECIMALESIMPORTE)
        End If


        TxtMoneda1.TxtMonedaDecimales = canDecimales
    End Sub

    ''' <summary>
    ''' These button handlers for the detail section hand off to Grilla, NuevoPrecio, GrabarPrecio
    ''' and EliminarPrecio.
    ''' </summary>
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub
    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
    End Sub
    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub
    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub
    ''' <summary>
    ''' Reopens branch and list for typing while keeping the currency read-only; it runs after every
    ''' product move and rebind.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Keeps TEXT_ACTUAL and actual_prioridad in step with what is typed, next to the values
    ''' captured at the end of a grid click.
    ''' </summary>
    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        actual_prioridad = TextBox7.Text
    End Sub


    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub
End Class
End Namespace
