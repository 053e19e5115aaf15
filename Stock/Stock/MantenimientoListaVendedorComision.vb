' Keeps a supplier's commission rates per product and price list. Each entry control's Tag holds a
' record code and its Text the visible number, and the load, save and delete calls pass those Tags
' through Val. Supplier navigation moves a BindingContext position over dtCodigo, which
' VerificarDatos loads once; each move or lookup copies that supplier into the header, reloads the
' grid through CargarGrilla and clears the detail fields. Clicking a grid row fills the detail
' fields, and GrabarPrecio then updates the rate when ExisteDetalleCosto finds a match or inserts
' it otherwise. Lookups opened with '*' read Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas afterwards, and a key of 0 means nothing was chosen.
Imports System.IO

Namespace Stock

''' <summary>
''' Maintenance form for supplier commission rates: navigates the supplier list, edits one rate at a
''' time in the detail fields, bulk-inserts rates for every product of a supplier, and paints a
''' gradient background whose colours are kept in ElriVo.xml.
''' </summary>
Partial Public Class MantenimientoListaVendedorComision

    ''' <summary>
    ''' Data access object behind the supplier list, the grid, and the rate insert, update and
    ''' delete calls. One instance lasts for the form's lifetime.
    ''' </summary>
    Private SentMantenimientoCosto As New SentMantenimientoListaVendedorComision.SentMantenimientoListaVendedorComision
    ''' <summary>
    ''' True means VerificarDatos must fetch dtCodigo on its next call. VerificarDatos sets it False
    ''' after loading, and Cancelar sets it True again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names captured by ColorChanged; _Closing writes them back into ElriVo.xml under this
    ''' form's keys.
    ''' </summary>
    Private color1 As String
    Private color2 As String

    ''' <summary>
    ''' TEXT_ANTERIOR takes the sale percentage text right after a grid row is loaded, and
    ''' TEXT_ACTUAL follows every later change of TxtMoneda1.
    ''' </summary>
    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String

    Dim anterior_prioridad As String
    Dim actual_prioridad As String
    ''' <summary>
    ''' Supplier rows walked by the navigation buttons; the current row is whatever
    ''' BindingContext(dtCodigo).Position points at.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As New DataTable
    Dim dt As DataTable
    Dim condicion_guardar As Boolean
    Dim estado_generacion As Integer
    Dim canDecimales As Integer
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String
    ''' <summary>
    ''' 0 while a new rate is being typed, 1 once a grid row has been loaded into the detail fields.
    ''' TextBox1_Validated branches on it, and Limpiar and NuevoPrecio reset it.
    ''' </summary>
    Dim modificar As Integer = 0
    ''' <summary>
    ''' Row index of the last grid row clicked, set in dGPrecio_MouseUp before the fields are
    ''' filled.
    ''' </summary>
    Dim LINEA As Integer = 0

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' Must come after InitializeComponent, since it works on the controls the designer has
        ' just created.
        Principal.AsignarEventos(Me)
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Limpiar()
        ' Needs TopLeftColor and BottomRightColor to exist because it assigns their Color, so it
        ' cannot run before InitializeComponent.
        Configuraciones()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints at once so OnPaintBackground shows the new gradient. The two names are
        ' only kept here and are persisted later by _Closing.
        Me.Refresh()

        ' Color.Name gives the colour's name, which Configuraciones turns back into a colour with
        ' Color.FromName on the next opening.
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient running from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right, over the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim low As Brush
        ' A zero-width or zero-height client area, as on a minimized form, makes the
        ' LinearGradientBrush constructor throw. The empty Catch then skips painting, low stays
        ' Nothing, and the Finally checks for that before disposing.
        Try
            'Obtenemos el rectangulo del area cliente del formulario
            low = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(low, Me.ClientRectangle)
        Catch
        Finally
            If Not low Is Nothing Then
                low.Dispose()

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's table style when the form is resized, ignoring any error, then repaints
    ''' so the gradient stretches to the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Loads the gradient colours from ElriVo.xml in the folder of the executing assembly. Keys
    ''' are the form Name plus Color1 or Color2, here "MantenimientoListaVendedorComisionColor1". A
    ''' missing file or a missing configuration/Usuario element throws out of the constructor.
    ''' </summary>
    Private Sub Configuraciones() 'Esta parte del codigo es necesario para que el form pueda cargar la configuracion de color del mismo
        Dim DirAplicacion As Reflection.Assembly
        Dim AppPath As String

        'Obtienes el nombre (Ruta) de la aplicación, por cierto me base en la clase FileInfo para
        'utilizarla y acceder al XML de la Configuracion de la aplicación

        DirAplicacion = DirAplicacion.GetExecutingAssembly

        AppPath = DirAplicacion.Location


        Dim NewAppPath As String

        NewAppPath = AppPath

        ' Only the folder is kept, so ElriVo.xml is looked for beside the assembly that contains
        ' this form.
        NewAppPath = IO.Path.GetDirectoryName(AppPath)


        ' Inicio las siguientes instrucciones


        Dim InfoForma As New FileInfo(NewAppPath & "\ElriVo.xml")


        Dim Datos As New System.Xml.XmlDocument
        ' With no resolver, external references such as a DTD are not fetched while the file
        ' loads.
        Datos.XmlResolver = Nothing

        Datos.Load(InfoForma.FullName)


        'Para acceder al Xml directamente utilizando el contructor del XmlDocument tendremos que cargarlo
        'y de tal manera que acedemos al elemento "configuration" luego "Usuario" y este a su
        'vez contiene varios elemento llamdo "add" y dentro de éstos ahí unos atributos (Key, Value)
        Dim cDato As System.Xml.XmlNode
        ' Each indexer picks the first child element of that name. The loop visits every child
        ' node of Usuario, comments included, which is why each node's Name is tested before its
        ' attributes are read.
        For Each cDato In Datos("configuration")("Usuario")
            If cDato.Name = "add" Then
                ' Both keys are compared on every add element, so a key listed twice leaves the
                ' later value in force. An add element without a key attribute makes GetNamedItem
                ' return Nothing, and reading .Value then throws.
                If cDato.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(cDato.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If cDato.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(cDato.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' Writes color1 and color2 into the add entries whose keys match this form and saves the file.
    ''' Only entries already in the file are updated; no new add element is created for a missing
    ''' key.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        'Al cerrar el formulario la Configuracion Visual se guardara automáticamente
        Dim DirAplicacion As Reflection.Assembly
        Dim AppPath As String

        'Obtienes el nombre (Ruta) de la aplicación, por cierto me base en la clase FileInfo para
        'utilizarla y acceder al XML de la Configuracion de la aplicación

        DirAplicacion = DirAplicacion.GetExecutingAssembly

        AppPath = DirAplicacion.Location


        Dim NewAppPath As String

        NewAppPath = AppPath

        NewAppPath = IO.Path.GetDirectoryName(AppPath)


        ' Inicio las siguientes instrucciones

        Dim InfoForma As New FileInfo(NewAppPath & "\ElriVo.xml")

        Dim Datos As New System.Xml.XmlDocument
        Datos.XmlResolver = Nothing

        Datos.Load(InfoForma.FullName)

        'Para acceder al Xml directamente utilizando el contructor del XmlDocument tendremos que cargarlo
        'y de tal manera que acedemos al elemento "configuration" luego "Usuario" y este a su
        'vez contiene varios elemento llamdo "add" y dentro de éstos ahí unos atributos (Key, Value)
        ' Guardando Datos


        Dim cDato As System.Xml.XmlNode
        ' Same walk as in Configuraciones, but here the matching value attributes are overwritten
        ' instead of read.
        For Each cDato In Datos("configuration")("Usuario")
            'Asignamos los nuevos valores
            If cDato.Name = "add" Then

                If cDato.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    cDato.Attributes.GetNamedItem("value").Value = color1
                End If

                If cDato.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    cDato.Attributes.GetNamedItem("value").Value = color2
                End If

            End If

        Next


        ' Saves the whole document as loaded plus the two changed values, so the entries for other
        ' forms in the file are written back unchanged.
        Datos.Save(InfoForma.FullName)

    End Sub

    ''' <summary>
    ''' 27 is Escape. texto attaches this handler to the form's KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Turns on delete, search and the four navigation buttons. DeshabilitarBotones turns off the
    ''' same six buttons, and Nuevo uses that to lock the current supplier.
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
    ''' The table is fetched for company EmpCodigo only while CargarDatos is True. Assigning a new
    ''' table gives BindingContext a new list whose position starts at the first row, and
    ''' AsignarDataBinds then shows that supplier.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            ' Rows.Clear needs dtCodigo to exist already, so texto, which creates the table, has
            ' to run before the first call.
            dtCodigo.Rows.Clear()
            dtCodigo = SentMantenimientoCosto.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the header and detail fields, returns modificar to 0 and detaches the grid. Fecha1 is
    ''' left empty, while Fecha2 defaults to today's date.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda4.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        modificar = 0
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Today
        ' Detaching the data source and clearing TableStyles leaves the grid blank until
        ' CargarGrilla binds a table again.
        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()
    End Sub

    ''' <summary>
    ''' Creates the empty tables the navigation and binding code rely on, then sets captions,
    ''' tooltips and percentage decimals, and hooks Escape to close the form. _Load and
    ''' MantenimientoCosto_Load both call it.
    ''' </summary>
    Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        ' The name RESULTADO matches the MappingName in DGStyle. A DataGrid table style only
        ' applies to a bound table with that exact TableName.
        dt = New DataTable("RESULTADO")
        Label1.Text = "Proveedor*"
        Label6.Text = "Lista de Precio*"
        Label10.Text = "Porcentaje Comision"
        Label5.Text = "Desde fecha"
        Label3.Text = "Hasta fecha"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterio"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Costos"

        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' Both percentage boxes take the number of decimal places from
        ' Principal.CANDECIMALESCANTIDAD.
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Today

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Runs the same three steps as MantenimientoCosto_Load: captions and tables, buttons on, then
    ''' the first supplier.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs)
        texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        EliminarTodo()
    End Sub

    ''' <summary>
    ''' Each navigation button moves the supplier position and then makes the detail list and amount
    ''' fields editable again.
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
    ''' Prepares a blank entry: clears every field and disables navigation, search and delete so the
    ''' current supplier cannot change meanwhile. Any error shows a generic message and stops.
    ''' </summary>
    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Returns to browsing. It unlocks TextBox1 and re-enables the buttons, and setting CargarDatos
    ''' makes VerificarDatos fetch the supplier list again and show its first supplier.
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
    ''' VerificarDatos runs first so that dtCodigo is filled before its position is set.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        ' With 5 suppliers, Primero sets Position to 0, while Ultimo sets Count - 1 = 4.
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager clamps Position to the row range. Anterior on the first row and
        ' Siguiente on the last therefore leave the supplier unchanged.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Lets the user pick a supplier from a lookup and then loads its header, grid and cleared
    ''' detail fields.
    ''' </summary>
    Private Sub Buscar()
        ' The condition keeps only suppliers owning at least one product with CODLINEANEGOCIO = 2.
        ' The condition text ends at "P.CODEMPRESA = " as passed.
        Buscar_Tabla("PROVEEDOR P", "RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE)", "P.CODPROVEEDOR", "P.NUMPROVEEDOR", "Buscar PROVEEDOR", "EXISTS (SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODLINEANEGOCIO = 2 AND CODPROVEEDOR = P.CODPROVEEDOR) AND P.CODEMPRESA  = ")

        ' A key of 0 means the lookup closed without a choice, and the form is then left as it
        ' was.
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            TextBox19.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Copies the supplier at the current dtCodigo position into the header. Adding the Tag binding
    ''' pushes that row's CODPROVEEDOR into TextBox1.Tag, which then keys DsRecorrerDescripcion. The
    ''' Text and Label2 bindings push the first row of that result.
    ''' </summary>
    Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPROVEEDOR"))
        dtDescripcion.Rows.Clear()
        ' Relies on the Tag binding just added having already written the supplier code; otherwise
        ' Val(TextBox1.Tag) would query with the previous supplier.
        dtDescripcion = SentMantenimientoCosto.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        ' Clearing the bindings keeps the values already pushed but stops TextBox1 and Label2 from
        ' following later position changes, so they hold a fixed copy.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' The grid and detail steps read TextBox1.Tag and TextBox1.Text, so they must follow the
        ' copy above.
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds, but starts from a supplier code handed over by a lookup or
    ''' validation instead of the navigation position. Here the Tag is filled from the result's
    ''' CODPRODUCTO column.
    ''' </summary>
    Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoCosto.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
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
    ''' Key filter for the supplier number: Enter moves to the price list, and '*' opens a supplier
    ''' lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Characters missing from StringCadena become 0 and are swallowed at the end. The Enter
        ' and '*' branches below therefore only run for characters that StringCadena contains.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then Tecla = 0

        ' 13 is Enter.
        If Tecla = 13 Then
            TextBox5.Focus()
        End If
        ' 42 is '*'. It opens the PROVEEDOR lookup unless the box is read-only.
        If Tecla = 42 And TextBox1.ReadOnly = False Then
            ' Unlike Buscar, this lookup has no product condition, so any supplier can be chosen
            ' here.
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern for the price list. '*' opens TIPOLISTA and fills the list code into the Tag,
    ''' the number into the Text and the description into Label13.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then Tecla = 0

        If Tecla = 13 Then
            TxtMoneda1.Focus()
        End If
        If Tecla = 42 And TextBox5.ReadOnly = False Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Sucursal")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves from the sale percentage to the collection percentage; disallowed characters are
    ''' swallowed.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The arrow keys move focus between the entry fields. From the supplier box, Up goes to the
    ''' sale percentage and Down goes to the list.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' From the list box, Up goes to the product box and Down goes to the sale percentage.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' While a new rate is being typed (modificar 0), the supplier is validated and its grid is
    ''' reloaded from TextBox1.Tag. After a grid row was loaded (modificar 1), only the visible
    ''' supplier number is rebuilt from the Tag.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If modificar = 0 Then
            ' The validation result goes to Mensaje before the reload reads TextBox1.Tag.
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
            TextBox5.Focus()
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Val(TextBox1.Tag), EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' An empty list box is not validated, so clearing it raises no message.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim <> "" Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo))
        End If
    End Sub

    ''' <summary>
    ''' Fetches the rate rows for the supplier in TextBox1.Tag, with amounts rounded to
    ''' CANDECIMALESIMPORTE decimals, into the class field dt.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = SentMantenimientoCosto.CargarCosto(Val(TextBox1.Tag), CANDECIMALESIMPORTE, EmpCodigo)
        Dim i As Integer
        Dim Descripcion As String
        Dim Tolerancia As Decimal
        Dim porcentaje As Decimal

        For i = 0 To dt.Rows.Count - 1
        Next i
        ' The rows are bound only while the grid is visible and a supplier number is shown;
        ' otherwise the grid keeps whatever it displayed before.
        If dGPrecio.Visible = True And TextBox1.Text <> "" Then

            ' The style is applied before the DataSource so the columns appear as DGStyle defines
            ' them. An empty result detaches the grid instead.
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGPrecio.DataSource = dt
                ' Puts the cursor on the last row: with 3 rows, the current cell becomes row 2,
                ' column 0.
                Dim fila As Integer = dt.Rows.Count - 1
                Dim cela As New DataGridCell(fila, 0)
                dGPrecio.CurrentCell = cela

            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the grid if it is hidden; it never hides it.
    ''' </summary>
    Sub Grilla()
        If dGPrecio.Visible = True Then
        Else
            dGPrecio.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The column order here fixes the indexes dGPrecio_MouseUp reads: 0 is the product code, 2 the
    ''' list number, 4 and 5 the two percentages, and 6 and 7 the dates. Reordering the columns
    ''' changes what a click loads.
    ''' </summary>
    Private Sub DGStyle()
        Dim EstiloTabla As New DataGridTableStyle
        ' Styles only a bound table whose TableName is RESULTADO.
        EstiloTabla.MappingName = "RESULTADO"
        EstiloTabla.AlternatingBackColor = Color.LightGray
        Dim EstiloColumna As DataGridTextBoxColumn

        EstiloColumna = New DataGridTextBoxColumn
        EstiloColumna.MappingName = "CODIGOBARRA"
        EstiloColumna.HeaderText = "COD.PRODUCTO"
        EstiloColumna.Width = 50
        EstiloTabla.GridColumnStyles.Add(EstiloColumna)

        EstiloColumna = New DataGridTextBoxColumn
        EstiloColumna.MappingName = "DESPRODUCTO"
        EstiloColumna.HeaderText = "DESCRIPCION"
        EstiloColumna.Width = 120
        EstiloTabla.GridColumnStyles.Add(EstiloColumna)

        EstiloColumna = New DataGridTextBoxColumn
        EstiloColumna.MappingName = "NUMLISTA"
        EstiloColumna.HeaderText = "Cod. Lista"
        EstiloColumna.Width = 50
        EstiloTabla.GridColumnStyles.Add(EstiloColumna)

        EstiloColumna = New DataGridTextBoxColumn
        EstiloColumna.MappingName = "DESLISTA"
        EstiloColumna.HeaderText = "Lista"
        EstiloColumna.Width = 120

        EstiloTabla.GridColumnStyles.Add(EstiloColumna)

        EstiloColumna = New DataGridTextBoxColumn
        EstiloColumna.MappingName = "PORCENTAJE"
        EstiloColumna.HeaderText = "Porc.Comision"
        EstiloColumna.Width = 120

        EstiloTabla.GridColumnStyles.Add(EstiloColumna)


        EstiloColumna = New DataGridTextBoxColumn
        EstiloColumna.MappingName = "PORCENTAJECOBRANZA"
        EstiloColumna.HeaderText = "Porc.Comision Cobranza"
        EstiloColumna.Width = 120

        EstiloTabla.GridColumnStyles.Add(EstiloColumna)


        EstiloColumna = New DataGridTextBoxColumn
        EstiloColumna.MappingName = "FECHADESDE"
        EstiloColumna.HeaderText = "Desde Fecha"
        EstiloColumna.Width = 120

        EstiloTabla.GridColumnStyles.Add(EstiloColumna)

        EstiloColumna = New DataGridTextBoxColumn
        EstiloColumna.MappingName = "FECHAHASTA"
        EstiloColumna.HeaderText = "Hasta Fecha"
        EstiloColumna.Width = 120

        EstiloTabla.GridColumnStyles.Add(EstiloColumna)

        EstiloTabla.SelectionBackColor = Color.PaleGreen
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(EstiloTabla)
        ' The grid is read-only; rates are changed only through the detail fields and
        ' GrabarPrecio.
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Listas de Precio por Vendedor"
    End Sub

    ''' <summary>
    ''' Loads the clicked grid row into the detail fields, turning the cell texts back into codes
    ''' through lookups.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            ' Stays 0 if the click misses a row or an error occurs before the flag is set further
            ' down.
            modificar = 0

            Dim DataGrid As DataGrid = DirectCast(sender, DataGrid)

            Dim HitTestInfo As DataGrid.HitTestInfo = DataGrid.HitTest(e.X, e.Y)

            ' HitTest gives -1 for the header, the caption or the empty area. The Finally still
            ' moves focus to TxtMoneda1, but TEXT_ANTERIOR is not updated because Exit Sub skips
            ' the last line.
            If HitTestInfo.Row = -1 Then
                Exit Sub
            End If

            LINEA = HitTestInfo.Row
            TextBox4.Text = dGPrecio.Item(HitTestInfo.Row, 0)
            ' The barcode shown in the grid is turned back into the product code. The list number
            ' is resolved to its code the same way two lines below.
            TextBox4.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox4.Text, EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox4.Tag, EmpCodigo)
            TextBox5.Text = dGPrecio.Item(HitTestInfo.Row, 2)
            TextBox5.Tag = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox5.Text, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", TextBox5.Tag, EmpCodigo)
            ' Set before the percentages are read, so an error converting them still leaves
            ' modificar at 1.
            modificar = 1
            ' CDec throws on a DBNull or non-numeric cell, and the Catch then shows the full
            ' exception text in a message box.
            TxtMoneda1.TextoSQL(CDec(dGPrecio.Item(HitTestInfo.Row, 4)))
            TxtMoneda4.TextoSQL(CDec(dGPrecio.Item(HitTestInfo.Row, 5)))
            Fecha1.Text = dGPrecio.Item(HitTestInfo.Row, 6)
            Fecha2.Text = dGPrecio.Item(HitTestInfo.Row, 7)

            dGPrecio.Select(HitTestInfo.Row)
            cmdSiguiente.Enabled = True
            TextBox19.Focus()
            TxtMoneda1.ReadOnly = False
            TxtMoneda4.ReadOnly = False

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs on every exit, including the early return for a missed row.
            TxtMoneda1.Focus()
        End Try
        ' This is the text TxtMoneda1 holds once the row is loaded, which makes it the "before"
        ' value against TEXT_ACTUAL.
        TEXT_ANTERIOR = TxtMoneda1.Text
    End Sub

    ''' <summary>
    ''' Saves the detail fields. The checks run in order — list, sale percentage, collection
    ''' percentage — and the first empty one gets the message and focus.
    ''' </summary>
    Sub GrabarPrecio()
        ' An empty product only warns and sets the Tag to 0. The save still goes ahead with
        ' product 0 if the list and both percentages are filled.
        If TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese un Producto")
            TextBox4.Tag = 0
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese una Lista de Precios")
            TextBox5.Focus()
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Mensaje("Ingrese un Porcentaje de comision por Venta")
                TxtMoneda1.Focus()
            Else
                If TxtMoneda4.Text.Trim = "" Then
                    Mensaje("Ingrese un Porcentaje de comision por Cobranza")
                    TxtMoneda4.Focus()
                Else

                    If TxtMoneda1.Text = "" Then
                        TxtMoneda1.Text = "0"
                    End If

                    Dim spv As Decimal = CDec(TxtMoneda1.Text)

                    If TxtMoneda4.Text = "" Then
                        TxtMoneda4.Text = "0"
                    End If

                    ' Supplier, product, list, the sale percentage's base value and both dates
                    ' decide whether a matching rate exists. The collection percentage is not part
                    ' of the check, so changing only that value still takes the update path.
                    If SentMantenimientoCosto.ExisteDetalleCosto(Val(TextBox1.Tag), Val(TextBox4.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, Fecha1.Text, Fecha2.Text, EmpCodigo) = True Then

                        ' After a successful update, the grid is reloaded and the detail fields
                        ' are cleared for the next entry.
                        If SentMantenimientoCosto.Modificar(Val(TextBox1.Tag), Val(TextBox4.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, Fecha1.Text, Fecha2.Text, EmpCodigo, UsuCodigo) = True Then
                            Mensaje("Se ha modificado correctamente la comision")
                            CargarGrilla()
                            NuevoPrecio()
                            HabilitarBotones()
                            HabilitarBotonesDet()
                        Else
                            Mensaje("La comision no se modifico")
                            ' Shown only when the modify attempt failed, and the detail fields
                            ' are cleared afterwards.
                            Mensaje("Lista de precio ya asignada a este proveedor")
                            LimpiarDetPrecio()
                        End If
                    Else
                        ' estado_generacion is reset to 0 before every insert.
                        estado_generacion = 0
                        If SentMantenimientoCosto.Insertar(Val(TextBox1.Tag), Val(TextBox4.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, Fecha1.Text, Fecha2.Text, EmpCodigo, UsuCodigo) = True Then
                            Mensaje("Se ha guardado correctamente la comision")
                            CargarGrilla()
                            NuevoPrecio()
                            HabilitarBotones()
                        Else
                            Mensaje("La comision no se ha guardado")
                        End If

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears every detail field, including the TextBox19 supplier and its Label74 name. Fecha1 is
    ''' left empty, while Fecha2 is set back to today.
    ''' </summary>
    Sub LimpiarDetPrecio()
        TextBox19.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Today
        Label13.Text = ""
        Label74.Text = ""
        Label4.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda4.Text = ""
    End Sub

    ''' <summary>
    ''' Does nothing while no supplier number is shown. Otherwise it unlocks the list box, leaves
    ''' edit mode, clears the detail fields and puts focus in TextBox19.
    ''' </summary>
    Sub NuevoPrecio()
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        TextBox5.ReadOnly = False
        modificar = 0
        LimpiarDetPrecio()
        TextBox19.Focus()
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Makes the list box and TxtMoneda2 and TxtMoneda3 editable. The sale and collection boxes are
    ''' unlocked in dGPrecio_MouseUp instead.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False

    End Sub

    ''' <summary>
    ''' Keeps the latest sale percentage text for comparison with TEXT_ANTERIOR.
    ''' </summary>
    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text

    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
        End Select
    End Sub


    ''' <summary>
    ''' Date mask for TextBox3.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Only '/', the digits, Backspace (8) and Enter (13) pass; anything else becomes 0 and is
        ' swallowed.
        Dim kc As Object = "/0123456789" & Chr(8) & Chr(13)
        If InStr(kc, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
            End If
        End If

        If Tecla = 42 Then
            TextBox3.Text = Now.ToShortDateString
            e.Handled = True
        End If

        If Tecla = 0 Then e.Handled = True
        ' A digit typed when the text is 2 or 5 characters long gets a '/' appended before it
        ' lands. For example, "12" plus '3' becomes "12/3", and "12/34" plus '5' becomes
        ' "12/34/5".
        If Tecla >= 48 And Tecla <= 57 Then
            If TextBox3.Text.Trim.Length = 2 Or TextBox3.Text.Trim.Length = 5 Then
                TextBox3.AppendText("/")
            End If
        End If

    End Sub

    ''' <summary>
    ''' From the collection box, Up goes to the sale percentage and Down goes to the supplier.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in this handler calls GrabarPrecio directly; disallowed characters are swallowed.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then GrabarPrecio()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub


    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' On load, it sets the captions and tables, enables the buttons and shows the first supplier
    ''' through VerificarDatos.
    ''' </summary>
    Private Sub MantenimientoCosto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub cmdGrilla_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub

    ''' <summary>
    ''' The confirmation comes first, and an empty list is reported only after the user answers Yes.
    ''' The delete is keyed by supplier, product, list, both percentages' base values and both
    ''' dates.
    ''' </summary>
    Sub EliminarPrecio()
        If MsgBox("¿Esta Seguro de Eliminar la lista " & TextBox5.Text & "? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            If TextBox5.Text = "" Then
                Mensaje("No ha elegido la Lista de Precio a eliminar")
                Exit Sub
            End If
            ' On success, the grid is reloaded and the detail fields are cleared.
            If SentMantenimientoCosto.Eliminar(Val(TextBox1.Tag), Val(TextBox4.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, Fecha1.Text, Fecha2.Text, EmpCodigo, UsuCodigo) = True Then
                Mensaje("El Precio se ha eliminado")
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("El Precio no se ha eliminado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every rate of the supplier in TextBox1.Tag. A list must be shown in TextBox5 first,
    ''' although only supplier, user and company are passed to EliminarTodo.
    ''' </summary>
    Sub EliminarTodo()
        If MsgBox("¿Esta Seguro de Eliminar todo lo ingresado para este proveedor " & TextBox1.Text & "? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mantenimiento de Comisiones") = MsgBoxResult.Yes Then
            If TextBox5.Text = "" Then
                Mensaje("No ha elegido la Lista de comisiones a eliminar")
                Exit Sub
            End If
            ' On success, the grid is reloaded for the same supplier and the detail fields are
            ' cleared.
            If SentMantenimientoCosto.EliminarTodo(Val(TextBox1.Tag), UsuCodigo, EmpCodigo) = True Then
                Mensaje("El Precio se ha eliminado")
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("El Precio no se ha eliminado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the detail supplier against PROVEEDOR for the current company, shows the result
    ''' through Mensaje and fills Label74.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox19, Label74, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Key filter for the detail supplier. Enter and '*' both end by zeroing Tecla so that the key
    ''' is swallowed.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            ' Enter moves focus to the list box.
            If Tecla = 13 Then
                TextBox5.Focus()
                Tecla = 0
            End If
            If Tecla = 42 Then
                ' The empty arguments are skipped optional parameters. NOMBRE is added as a second
                ' search column, and the full name is then fetched separately for Label74.
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "RTRIM(NUMPROVEEDOR)", "Buscar Proveedor", , , , "RTRIM(NOMBRE)", "Nombre")
                If Not Campo_clave_tablas = 0 Then
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label74.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Key filter for the product code.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Accepts letters including ñ and the accented vowels, '/', '&', '#', '@', digits,
        ' Backspace, Enter and '*'.
        Dim kc As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(kc, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox5.Focus()
            End If
            If Tecla = 42 Then
                ' ISNULL shows products without an original code as an empty string in the
                ' lookup's second column.
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", , , , "ISNULL(CODIGOORIGINAL,'')", "Código Original")
                If Not Campo_clave_tablas = 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Resolves the typed barcode to a product code in the Tag. An empty box resets the Tag to 0
    ''' and clears Label4.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            TextBox4.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox4.Text, EmpCodigo)
            ' Validar_Tabla gives 0 when no product has this barcode; the Tag keeps that 0, so a
            ' later save passes product 0.
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe")
            Else
                Label4.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox4.Text, EmpCodigo)
            End If
        Else
            TextBox4.Tag = 0
            Label4.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to Fecha2, and '*' shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            Fecha2.Focus()
        End If

        If Tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter on the last date saves the rate, while '*' shows the control's Mensaje text.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            GrabarPrecio()
        End If

        If Tecla = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' From Fecha1, Up goes to the sale percentage. From Fecha2, Down wraps round to TextBox19.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    ''' <summary>
    ''' This handler and KeyPress1 are the ones attached to TxtMoneda4 with Handles.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha1, and disallowed characters are swallowed.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                Fecha1.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        InsercionMasiva()
    End Sub

    ''' <summary>
    ''' Runs the same field checks as GrabarPrecio, then writes one rate per product that
    ''' ObtenerProductos returns for the supplier.
    ''' </summary>
    Sub InsercionMasiva()
        If TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese un Producto")
            TextBox4.Tag = 0
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese una Lista de Precios")
            TextBox5.Focus()
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Mensaje("Ingrese un Porcentaje de comision por Venta")
                TxtMoneda1.Focus()
            Else
                If TxtMoneda4.Text.Trim = "" Then
                    Mensaje("Ingrese un Porcentaje de comision por Cobranza")
                    TxtMoneda4.Focus()
                Else

                    If TxtMoneda1.Text = "" Then
                        TxtMoneda1.Text = "0"
                    End If

                    Dim spv As Decimal = CDec(TxtMoneda1.Text)

                    If TxtMoneda4.Text = "" Then
                        TxtMoneda4.Text = "0"
                    End If

                    Dim tcom As Decimal = 0
                    Dim tmar As Decimal = 0
                    Dim tcos As String = ""
                    ' Walks every product returned for the supplier and inserts a rate with the
                    ' same list, percentages and dates. Products for which ExisteDetalleCosto
                    ' reports a match are skipped, so a second run does not add those again.
                    ' Failed inserts end silently; an exception is reported with a message.
                    Dim dr As SqlClient.SqlDataReader = SentMantenimientoCosto.ObtenerProductos(Val(TextBox1.Tag), EmpCodigo)
                    Try
                        While dr.Read
                            ' The product fields are overwritten on every row, so after the loop
                            ' they hold the last product until NuevoPrecio clears them.
                            TextBox4.Tag = dr.Item("CODPRODUCTO")
                            TextBox4.Text = dr.Item("codigobarra")
                            ' For example, a supplier with 10 products, 3 of which already match,
                            ' gets 7 Insert calls.
                            If SentMantenimientoCosto.ExisteDetalleCosto(Val(TextBox1.Tag), Val(TextBox4.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, Fecha1.Text, Fecha2.Text, EmpCodigo) = True Then
                            Else
                                estado_generacion = 0
                                If SentMantenimientoCosto.Insertar(Val(TextBox1.Tag), Val(TextBox4.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, Fecha1.Text, Fecha2.Text, EmpCodigo, UsuCodigo) = True Then

                                Else
                                End If
                            End If
                        End While

                        ' The grid is refreshed once, after all rows are processed.
                        CargarGrilla()
                        NuevoPrecio()
                        HabilitarBotones()
                    Catch ex As Exception
                        Mensaje("Ha ocurrido un error: " & ex.Message)
                        CargarGrilla()
                    Finally
                        ' The reader is closed whether the loop ends normally or through an
                        ' exception.
                        dr.Close()
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens RangoProveedorComisiones as a modal dialog; this form waits until it is closed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Se_Facturas As New RangoProveedorComisiones()
        Se_Facturas.ShowDialog()
    End Sub
End Class
End Namespace
