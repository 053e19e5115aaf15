' Maintains minimum stock quantities per product and branch on a Windows Forms screen with a
' gradient background. A product is chosen through the search dialog, by record navigation or by
' typing its code; its key is kept in TextBox1.Tag, and AsignarDataBinds or AsignarDataBindsBuscar
' then copies its barcode and description into the form and reloads the grid through CargarGrilla.
' The branch key lives in TextBox5.Tag and the quantity in TextBox6, and GrabarStockMinimo either
' updates or inserts the row for that product and branch. The modificar flag records whether the
' detail came from a grid row, and CargarDatos makes the product code list load lazily. The two
' gradient colours are read from an XML file beside the assembly at construction and written back
' when the form closes.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Namespace Stock
Partial Public Class MantenimientoStockMin
    ''' <summary>
    ''' Data access object for the product code list, product descriptions and deleting every list
    ''' of a product.
    ''' </summary>
    Dim SentMantenimientoPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio
    ''' <summary>
    ''' Data access object for the stock-minimum side: product lookup by key, grid rows, the
    ''' existence check, insert and update.
    ''' </summary>
    Dim SentStockMinimo As New SentStockMinimo.SentStockMinimo

    ''' <summary>
    ''' When True, the next VerificarDatos call reloads dtCodigo. It starts True so the first load
    ''' fetches the list, and Eliminar and Cancelar set it again to force a reload.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names kept for _Closing to write back to the configuration file; they are assigned
    ''' only in ColorChanged.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String

    ' Variables de prioridad
    Dim anterior_prioridad As String
    Dim actual_prioridad As String

    'Datatables para cargar datos
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' dt holds the rows shown in dGPrecio. texto first creates it under the name that DGStyle maps
    ''' to, and each CargarGrilla call replaces it with the table returned by CargarStock.
    ''' </summary>
    Dim dt As DataTable

    'Estado para la generacion de Precio
    Dim condicion_guardar As Boolean

    'Variable estado de generacion variable
    Dim estado_generacion As Integer
    'Decimales
    Dim canDecimales As Integer

    'Lista base
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String

    'Variable para saber que se esta modificando a diferencia de nuevo
    Dim modificar As Integer = 0

    ''' <summary>
    ''' Construction runs AsignarEventos, then Limpiar, then Configuraciones, so the saved colours
    ''' are in place before the first paint.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        '*************************************************************
        'Asignar Eventos
        '*************************************************************

        Call AsignarEventos(Me)
        ' Limpiar only touches controls and modificar, so it is safe here even though the
        ' DataTables are not created until texto runs during Load.
        Call Limpiar()
        ' Configuraciones reads the settings file with no error handling, so a missing file or a
        ' missing configuration or Usuario element makes the constructor throw.
        Configuraciones()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' ColorChanged
    '
    ' Description: 
    ' In the ColorChanged event handler I trigger the OnPaintBackground event by calling
    ' the Refresh method.
    '----------------------------------------------------------------------------------------------------
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh makes OnPaintBackground repaint with the new colours. The names are captured
        ' afterwards so that _Closing saves the colours now showing.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' OnPaintBackground
    '
    ' Descripcion :
    ' The last method of interest, is the OnPaintBackground method, where I use a LinearGradientBrush
    ' based on the 2 colors returned by the TopLeftColor and BottomRightColor to fill the Rectangle
    ' representing the background of the Form.
    '----------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim fondoBrush As Brush

        Try
            ' The ForwardDiagonal mode blends from TopLeftColor at the upper-left corner to
            ' BottomRightColor at the lower-right, across the whole client rectangle.
            fondoBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(fondoBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is released in Finally so that a failed fill does not leave it undisposed.
            ' Any exception from the fill is swallowed, so painting never interrupts the form.
            If Not fondoBrush Is Nothing Then
                fondoBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' The grid's table style is rebuilt on every resize. DGStyle clears the old styles
            ' before adding the new one, and any error is ignored so the repaint below still runs.
            Call DGStyle()
        Catch ex As Exception

        End Try

        ' Repainting after a resize stretches the gradient over the new client area.
        Me.Refresh()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Configurciones de Sentencias
    '
    ' Descripcion : 
    ' The Configurciones_load loads values from User Custom settings    25.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub Configuraciones()
        Dim a As Assembly
        Dim ruta_original As String
        Dim nodo As XmlNode
        Dim xmldoc As XmlDocument
        Dim valorMostrarBuscar As String

        Dim archivo As FileInfo
        ' The file path is the directory of the running assembly plus \ElriVo.xml. For example, an
        ' assembly at C:\App\Stock.dll gives C:\App\ElriVo.xml.
        a = Assembly.GetExecutingAssembly
        ruta_original = a.Location
        valorMostrarBuscar = ruta_original
        valorMostrarBuscar = Path.GetDirectoryName((ruta_original))
        archivo = New FileInfo((valorMostrarBuscar + "\ElriVo.xml"))

        xmldoc = New XmlDocument
        ' Clearing the resolver stops the loader from fetching external DTDs or entities
        ' referenced by the file.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(archivo.FullName)

        ' Only the direct children of configuration/Usuario are scanned. If either element is
        ' absent, Item returns Nothing and the loop throws.
        For Each nodo In xmldoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                ' Keys are prefixed with the form's Name, so several forms can share one file. A
                ' form named Abc reads AbcColor1 and AbcColor2.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.FromName turns the stored name back into a colour. The stored value is
                    ' the Color.Name captured in ColorChanged.
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' _Closing
    '
    ' Descripcion : 
    ' Graba los datos de color en archivo de Configuracion al salir del formulario   25.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As Assembly
        Dim ruta_original As String
        Dim nodo As XmlNode
        Dim xmldoc As XmlDocument
        Dim valorMostrarBuscar As String

        Dim archivo As System.IO.FileInfo
        ' The path and loading steps repeat Configuraciones, so both methods always work on the
        ' same file.
        a = Assembly.GetExecutingAssembly
        ruta_original = a.Location
        valorMostrarBuscar = ruta_original
        valorMostrarBuscar = Path.GetDirectoryName((ruta_original))
        archivo = New System.IO.FileInfo((valorMostrarBuscar + "\ElriVo.xml"))

        xmldoc = New XmlDocument
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(archivo.FullName)

        ' Only existing add nodes with this form's keys are updated; no new node is created. If
        ' the keys are absent, the file is still rewritten unchanged by the Save below.
        For Each nodo In xmldoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.color2
                End If
            End If
        Next
        ' The whole document is saved back over the same file while the form is closing. An error
        ' here propagates out of the Closing handler.
        xmldoc.Save(archivo.FullName)
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Salir
    '
    ' Descripcion : Cierra el formulario al presionar Escape 17.10.2010
    '----------------------------------------------------------------------------------------------------

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The character is converted to its code so it can be compared with 27, the Escape key.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Habilitar Botones
    ' 
    ' Descripcion : Habilita los botones para poder ser accedidos al presionarse
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub HabilitarBotones()
        ' These are the record-level buttons: delete, search and the four navigation buttons.
        ' Nuevo turns them off with DeshabilitarBotones, and Cancelar and GrabarStockMinimo turn
        ' them back on.
        Me.cmdEliminar.Enabled = True
        Me.cmdbuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' DeshabilitarBotones
    '
    ' Descripcion : Deshabilita los botones para que no puedan ser accedidos
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub DeshabilitarBotones()
        Me.cmdEliminar.Enabled = False
        Me.cmdbuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' VerificarDatos
    '
    ' Descripcion : Verificamos si hay registros en la tabla para mostrar en el formulario
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub VerificarDatos()
        ' Loading is lazy: the code list is fetched only while CargarDatos is True, then the flag
        ' is reset. Repeated navigation therefore reuses the same table until something sets the
        ' flag again.
        If Me.CargarDatos Then
            dtCodigo.Rows.Clear()
            ' The old rows are cleared before the table is replaced with the product codes of the
            ' current company.
            dtCodigo = SentMantenimientoPrecio.DsRecorrerCodigo(Principal.EmpCodigo)
            ' The new table is shown at once so that the controls reflect the row at the table's
            ' current position.
            Call AsignarDataBinds()
            Me.CargarDatos = False
        End If
    End Sub

    '---------------------------------------------------------------------------
    ' Limpiar
    '
    ' Descripcion: Limpia los controles del formulario.
    ' 
    '18.07.2010 
    '--------------------------------------------------------------------------
    Public Sub Limpiar()
        ' Clears the product, branch and quantity boxes and their labels. It also resets
        ' modificar, so the next TextBox1 validation does a full product lookup.
        Me.TextBox1.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.Label2.Text = ""
        Me.Label13.Text = ""
        Me.Label3.Text = ""
        modificar = 0
        ' Both the data source and the table styles are dropped; CargarGrilla rebuilds them
        ' through DGStyle when a product with rows is loaded.
        Me.dGPrecio.DataSource = Nothing
        Me.dGPrecio.TableStyles.Clear()
    End Sub
    '----------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------
    ' Texto
    '
    ' Descripcion : Establece los textos del formulario
    '26.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub texto()
        ' The three tables are created here because VerificarDatos, AsignarDataBinds and
        ' AsignarDataBindsBuscar call Rows.Clear on them. _Load calls texto first so that they
        ' already exist.
        Me.dtCodigo = New DataTable("CODIGO")
        Me.dtDescripcion = New DataTable("DESCRIPCION")
        Me.dt = New DataTable("RESULTADO")

        Me.Label1.Text = "Producto*"
        Me.Label6.Text = "Sucursal*"
        Me.Label7.Text = "Stock Minimo"


        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdbuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"


        Me.Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool.SetToolTip(Me.cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Stock Minimo"

        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)

        ' The form's KeyPress is routed to Salir, so Escape closes the form whenever the form
        ' itself receives the key.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' _Load
    '
    ' Descripcion : Pasa un DataTable a un DataGrid al cargar el Formulario
    '26.07.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: texto creates the tables, VerificarDatos loads the code list into
        ' them, and the Validated call with Nothing arguments runs the product lookup for whatever
        ' TextBox1 holds.
        Call texto()
        Call HabilitarBotones()
        Call VerificarDatos()
        ' modificar is 0 at this point, so the call takes the full lookup branch and puts the
        ' current branch into TextBox5.
        Call TextBox1_Validated(Nothing, Nothing)
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdNuevo_Click
    '
    ' Descripcion : Llama al metodo Nuevo
    '17.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Nuevo()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdCancelar_Click
    '
    ' Descripcion : Pasa nuevamente al estado buscar   18.07.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Cancelar()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdEliminar_Click
    '
    ' Descripcion : Llama al metodo Eliminar al presionar el boton Eliminar.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdPrimero_Click
    '
    ' Descripcion : Muestra el primer registro de la tabla.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        ' Each navigation click moves the record and then makes the branch and quantity boxes
        ' editable again.
        Call Primero()
        Call HabilitarBotonesDet()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdAnterior_Click
    '
    ' Descripcion : Muestra el registro anterior al actual.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
        Call HabilitarBotonesDet()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdSiguiente_Click
    '
    ' Descripcion : Muestra el siguiente registro al actual.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
        Call HabilitarBotonesDet()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdUltimo_Click
    '
    ' Descripcion : Muestra el último registro de la tabla.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
        Call HabilitarBotonesDet()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdBuscar_Click
    '
    ' Descripcion : Llama al metodo buscar al presionar el boton Buscar.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Call Buscar()
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Nuevo
    '
    ' Descripcion : Crea un nuevo registro.
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub Nuevo()
        Try
            ' A new entry clears the form and leaves only the search button useful, since the
            ' navigation and delete buttons are disabled.
            Call DeshabilitarBotones()
            Call Limpiar()
            Me.cmdbuscar.Focus()
        Catch ex As Exception
            ' Any exception is reported through Principal.Mensaje with a generic message, and the
            ' form stays open.
            Call Stock.Principal.Mensaje("Ha ocurrido un error grave!!", Nothing)
        Finally
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Eliminar
    '
    ' Descripcion : Elimina el registro del formulario.
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub Eliminar()

        ' The value 4 + 32 asks a Yes/No question with the question icon. The prompt adds the
        ' product description from Label2 so the user sees which product will lose all of its
        ' lists.
        If MsgBox("¿Esta Seguro de Eliminar todas las Listas del Producto? " + vbCrLf + Me.Label2.Text, 4 + 32, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            ' Val turns the product key held in Tag into a number; an empty Tag gives 0. The
            ' deleting user and company are passed along with it.
            If Me.SentMantenimientoPrecio.EliminarTodo(Val(Me.TextBox1.Tag), Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Call Limpiar()
                ' The code list is forced to reload so that the deleted product no longer appears
                ' when navigating.
                Me.CargarDatos = True
                Call VerificarDatos()
                Call Mensaje("Registros Eliminados")
                Call CargarGrilla()
                Call HabilitarBotonesDet()
                Me.TextBox6.Focus()
            Else
                Call Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Cancelar
    '
    ' Descripcion : Pasa nuevamente al estado buscar 28.10.2010
    '----------------------------------------------------------------------------------------------------
    Sub Cancelar()
        ' Cancelling reopens the product box, restores the buttons, forces a reload of the code
        ' list and shows the record at the current position.
        Me.TextBox1.ReadOnly = False
        Call HabilitarBotones()
        Me.CargarDatos = True
        Call Limpiar()
        Call VerificarDatos()
        Call HabilitarBotonesDet()
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Primero
    '
    ' Descripcion : Muestra el primer registro de la tabla.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub Primero()
        Call VerificarDatos()
        ' VerificarDatos runs first so that a pending reload happens before the position is moved.
        Me.BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Anterior
    '
    ' Descripcion : Muestra el registro anterior al actual.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub Anterior()
        Call VerificarDatos()
        ' The binding manager keeps the position in range, so pressing this on the first record
        ' stays on record 0.
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
        Call HabilitarBotonesDet()
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Siguiente
    '
    ' Descripcion : Muestra el siguiente registro al actual.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub Siguiente()
        Call VerificarDatos()
        ' On the last record the position stays at Count - 1, because the binding manager does not
        ' move past the end.
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Ultimo
    '
    ' Descripcion : Muestra el último registro de la tabla.
    '
    '18.07.2010
    '----------------------------------------------------------------------------------------------------
    Sub Ultimo()
        Call VerificarDatos()
        ' With 10 codes this moves to position 9. An empty table gives Count - 1 = -1.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Buscar
    '
    ' Descripcion : Busca un producto y carga sus datos y los de la sucursal actual.
    '10.08.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub Buscar()

        ' Opens the product search over PRODUCTOS, showing description, key and barcode, plus the
        ' original code and the entry date formatted by SQL Server style 103.
        Call MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

        ' Only a nonzero key is acted on. Any other result leaves the form as it was.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
            ' Loads the barcode, the description and the grid for the chosen key. The branch then
            ' defaults to the session's branch, with its number in TextBox5 and its name in
            ' Label13.
            Call AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
            Me.TextBox5.Tag = Principal.SucCodigo
            Me.TextBox5.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            Me.Label13.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)

            Me.TextBox5.Focus()
        End If

    End Sub

    '----------------------------------------------------------------------------------------------------
    ' AsignarDataBinds
    '
    ' Descripcion : Asigna los Datos de otras tablas de acuerdo al comportamiento del formulario a los controles
    '18.07.2010 
    '----------------------------------------------------------------------------------------------------
    Private Sub AsignarDataBinds()
        'comportamiento del formulario a los controles
        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()

        ' Adding a binding copies the current row's CODPRODUCTO into Tag. Clearing it right away
        ' keeps that value but detaches the box, so later typing is not written back to dtCodigo.
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))
        Me.TextBox1.DataBindings.Clear()

        dtDescripcion.Rows.Clear()

        ' The key just copied into Tag picks the product's description row. An empty Tag gives 0.
        dtDescripcion = SentMantenimientoPrecio.DsRecorrerDescripcion(Val(Me.TextBox1.Tag), Principal.EmpCodigo)

        ' The same add-then-clear pattern copies the barcode and description from the first row of
        ' dtDescripcion into the controls without leaving them bound.
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Me.Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()
        ' After the product is shown, the grid is reloaded for the new key, the branch and
        ' quantity fields are cleared, and they are made editable.
        Call CargarGrilla()
        Call LimpiarDetPrecio()
        Call HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds, but it takes the key directly and looks it up through
    ''' SentStockMinimo. Here Tag is also filled from the description row.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()

        dtDescripcion.Rows.Clear()

        ' The key arrives as a string; callers pass either the search key or Val of Tag, which is
        ' converted implicitly.
        dtDescripcion = Me.SentStockMinimo.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)

        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Me.Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()

        Call CargarGrilla()
        Call LimpiarDetPrecio()
        Call HabilitarBotonesDet()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' TextBox1_KeyPress Codigo Buscador
    '
    ' Descripcion : Codigo de Busqueda    14.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is not in StringCadena, and 0 equals False here, so
        ' any character outside that set becomes 0 and is swallowed below.
        If InStr(StringCadena, Chr(KeyAscii)) = False Then
            KeyAscii = 0
        End If
        ' Enter jumps straight to the quantity box.
        If KeyAscii = 13 Then
            Me.TextBox6.Focus()
        End If
        ' Code 42 is the asterisk. It opens the product search only while the box is editable,
        ' then fills the key, barcode and description from the chosen row.
        If KeyAscii = 42 And Me.TextBox1.ReadOnly = False Then
            Call MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox1.Text = MdBuscador.Campo_numero_tablas
                Me.Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If

            ' Marking the key as handled keeps the asterisk from being typed into the box.
            e.Handled = True
        End If
        ' Characters rejected by the filter were set to 0 and are discarded here.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' TextBox5_KeyPress Codigo Buscador
    '
    ' Descripcion : Codigo de Busqueda    28.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = False Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Me.TextBox6.Focus()
        End If
        If KeyAscii = 42 And Me.TextBox5.ReadOnly = False Then
            ' Same asterisk search as the product box, but over SUCURSAL. The chosen key goes into
            ' TextBox5.Tag, which GrabarStockMinimo uses as the branch.
            Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                Me.Label13.Text = MdBuscador.Campo_descripcion_tablas
            End If

            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' TextBox6_KeyPress
    '
    ' Descripcion : Graba el Stock Minimo al presionar Enter    28.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter is tested only in the Else branch, so it saves only when StringCadena contains the
        ' Enter character. Otherwise it is filtered out like any other rejected key.
        If InStr(StringCadena, Chr(KeyAscii)) = False Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Pressing Enter in the quantity box saves the minimum for the current product and
                ' branch.
                Call GrabarStockMinimo()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            ' The arrow keys move between the search button, the branch box and the quantity box.
            Case Keys.Up
                Me.cmdbuscar.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Both arrows lead back to the branch box, so focus alternates between the branch
                ' and quantity fields.
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select

    End Sub

    '----------------------------------------------------------------------------------------------------
    ' TextBox1_Validated Codigo del Producto...
    '
    ' Descripcion : Hace la validacion del Codigo del Producto.
    '15.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' modificar is 0 unless a grid row was picked. In that case the full lookup is skipped,
        ' because AsignarDataBindsBuscar would clear the branch and quantity just copied from the
        ' grid.
        If Me.modificar = 0 Then
            ' The branch key is reset before the product check and set again below to the
            ' session's branch.
            Me.TextBox5.Tag = 0
            ' The product code is checked against PRODUCTOS for the company, and whatever message
            ' the check returns is passed to Principal.Mensaje.
            Call Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox1, Me.Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", Principal.EmpCodigo), Nothing)
            ' The product is then reloaded by the key now in Tag, which also refreshes the grid
            ' and clears the detail fields.
            Call Me.AsignarDataBindsBuscar(Val(Me.TextBox1.Tag))
            Me.TextBox5.Tag = Principal.SucCodigo
            Me.TextBox5.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            Me.Label13.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)

            Me.TextBox5.Focus()
        Else
            ' While editing a grid row, only the barcode is refreshed from the stored key, so text
            ' typed over it is replaced by the stored value.
            Me.TextBox1.Text = Principal.funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(Me.TextBox1.Tag), Principal.EmpCodigo)
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------
    ' TextBox5_Validated Codigo Sucursal
    '
    ' Descripcion : Hace la validacion del Codigo de Sucursal
    '5.11.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Leaving the branch box checks the branch code against SUCURSAL for the company and shows
        ' the resulting message.
        Call Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox5, Me.Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
    End Sub

    '-------------------------------------------------------------------------------------
    'Cargar Grilla
    '
    'Desc : Abre el DataTable y se carga en la Grilla ademas le manda acentuaciones
    '21.10.2010
    '-------------------------------------------------------------------------------------
    Private Sub CargarGrilla()

        ' The stock rows are always fetched for the key in Tag, rounded to the company's decimal
        ' setting. Whether they are shown depends on the checks below.
        dt = SentStockMinimo.CargarStock(Val(Me.TextBox1.Tag), Principal.CANDECIMALESIMPORTE, Principal.EmpCodigo)

        ' Rows are shown only while the grid is visible and a product barcode is present.
        ' Otherwise the grid keeps whatever it showed before.
        If Me.dGPrecio.Visible And Me.TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                Call DGStyle()
                Me.dGPrecio.DataSource = dt
                ' The current cell is moved to the first column of the last row. With 3 rows that
                ' is cell (2, 0).
                Dim aDataGridCell As DataGridCell = New DataGridCell(dt.Rows.Count - 1, 0)
                Me.dGPrecio.CurrentCell = aDataGridCell
            Else
                ' A product with no stock rows leaves the grid empty and without styles.
                Me.dGPrecio.TableStyles.Clear()
                Me.dGPrecio.DataSource = Nothing
            End If
        End If
        ' Focus returns to the search button after every reload, including reloads triggered from
        ' saving.
        Me.cmdbuscar.Focus()
    End Sub

    '-------------------------------------------------------------------------------------
    'Grilla
    '
    'Desc : Muestra la grilla si no esta visible.
    '21.10.2010
    '--------------------------------------------------------------------------------------
    Public Sub Grilla()
        ' Once visible the grid stays visible; this only turns it on, which lets CargarGrilla
        ' display rows from then on.
        If Me.dGPrecio.Visible Then
            Return
        End If
        Me.dGPrecio.Visible = True

    End Sub

    '----------------------------------------------------------------------------------------------------
    ' DGStyle
    '
    ' Descripcion : Crea manualmente columnas en el datagrid.
    '21.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub DGStyle()

        Dim ts As New DataGridTableStyle()
        ' DataGrid applies a table style only when its MappingName matches the bound table's name,
        ' so these columns show only for a table named RESULTADO.
        ts.MappingName = "RESULTADO"
        ts.AlternatingBackColor = Color.LightGray

        'NUMSUCURSAL
        Dim campo0 As New DataGridTextBoxColumn
        ' The columns are added in the order branch number, description, minimum. dGPrecio_MouseUp
        ' reads them back by index 0, 1 and 2, so changing this order changes what it copies.
        campo0.MappingName = "NUMSUCURSAL"
        campo0.HeaderText = "Sucursal"
        campo0.Width = 60
        ts.GridColumnStyles.Add(campo0)

        'DESSUCURSAL
        Dim campo2 As New DataGridTextBoxColumn
        campo2.MappingName = "DESSUCURSAL"
        campo2.HeaderText = "Descripcion"
        campo2.Width = 120
        ts.GridColumnStyles.Add(campo2)

        'STOCKMINIMO
        Dim campo1 As New DataGridTextBoxColumn
        campo1.MappingName = "STOCKMINIMO"
        campo1.HeaderText = "Stock Minimo"
        campo1.Width = 100
        ts.GridColumnStyles.Add(campo1)

        ts.SelectionBackColor = Color.PaleGreen
        ' The collection is cleared before adding, because this runs on every resize and a second
        ' style with the same MappingName cannot be added.
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(ts)
        ' The grid is read-only; values are changed through the branch and quantity boxes and
        ' saved by GrabarStockMinimo.
        dGPrecio.ReadOnly = True

        dGPrecio.CaptionText = "Stock Minimo"
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' dGPrecio_MouseUp
    '
    ' Descripcion : Carga el dato del DataGrid a los TextBox para su modificacion
    '21.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            modificar = 0
            Dim MyDataGrid As DataGrid = CType(sender, DataGrid)
            Dim MyHitTest As DataGrid.HitTestInfo = MyDataGrid.HitTest(e.X, e.Y)
            ' A hit-test row of -1 means the click was not on a data row, such as on a header or
            ' an empty area, so nothing is loaded.
            If MyHitTest.Row = -1 Then
                Exit Sub
            End If
            ' Cells are read by the column order set in DGStyle: 0 is the branch number, 2 is the
            ' minimum and 1 is the branch description.
            Me.TextBox5.Text = dGPrecio(MyHitTest.Row, 0)
            Me.TextBox6.Text = dGPrecio(MyHitTest.Row, 2)
            Me.Label13.Text = dGPrecio(MyHitTest.Row, 1)
            ' This marks edit mode so that leaving TextBox1 does not reload the product and wipe
            ' these values.
            modificar = 1
            Me.dGPrecio.Select(MyHitTest.Row)
            Me.cmdSiguiente.Enabled = True
            Me.TextBox5.ReadOnly = False
            Me.TextBox6.ReadOnly = False
        Catch ex As Exception
            ' Any error is shown in full in a message box, and Finally still moves focus to the
            ' branch box.
            MsgBox(ex.ToString)
        Finally
            Me.TextBox5.Focus()
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------
    ' GrabarStockMinimo
    '
    ' Descripcion : Valida los datos del Stock Minimo... Luego si es nuevo lo Crea si ya existe
    'lo Modifica.
    '21.10.2010
    '----------------------------------------------------------------------------------------------------
    Public Sub GrabarStockMinimo()

        ' Trim makes a quantity of only spaces count as empty, so nothing is saved.
        If Me.TextBox6.Text.Trim = "" Then
            Call Mensaje("Ingrese una Cantidad")
            Me.TextBox6.Focus()
        Else
            ' The existence check decides between update and insert. With product key 15 and
            ' branch key 2, an existing row for that pair is updated, and otherwise a new one is
            ' inserted.
            If Me.SentStockMinimo.ExisteProductoSucursal(Val(Me.TextBox1.Tag), Val(Me.TextBox5.Tag), Principal.EmpCodigo) Then
                ' The quantity is passed as the raw text from TextBox6, together with the user and
                ' company codes.
                If Me.SentStockMinimo.Modificar(Val(Me.TextBox1.Tag), Val(Me.TextBox5.Tag), Me.TextBox6.Text, Principal.UsuCodigo, Principal.EmpCodigo) Then
                    Call Mensaje("Se ha modificado correctamente el Stock Minimo")
                    Me.CargarGrilla()
                    ' After a successful save the grid is reloaded and the detail fields are
                    ' cleared for the next branch.
                    Me.NuevoPrecio()
                    Me.HabilitarBotones()
                    Me.HabilitarBotonesDet()
                Else
                    Call Mensaje("El Stock Minimo no se modifico")
                End If

            Else
                ' Insert path for a product and branch pair with no minimum yet.
                If Me.SentStockMinimo.InsertarStockMin(Val(Me.TextBox1.Tag), Val(Me.TextBox5.Tag), Me.TextBox6.Text, Principal.UsuCodigo, Principal.EmpCodigo) Then
                    Call Mensaje("Se ha guardado correctamente el Stock Minimo")
                    Me.CargarGrilla()
                    Me.NuevoPrecio()
                    Me.HabilitarBotones()
                Else
                    Call Mensaje("El Stock Minimo no se ha generado")
                End If
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' LimpiarDetPrecio
    ' 
    ' Descripcion : Limpia los contrles del Det Precio 25.10.2010
    '----------------------------------------------------------------------------------------------------
    Public Sub LimpiarDetPrecio()

        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.Label13.Text = ""
        Me.Label3.Text = ""
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' NuevoPrecio
    '
    ' Descripcion : Prepara un nuevo Stock Minimo para el codigo anteriormente ingresado 25.10.2010
    '----------------------------------------------------------------------------------------------------
    Public Sub NuevoPrecio()
        ' Without a product barcode there is nothing to add a minimum to, so the form is left
        ' untouched.
        If Me.TextBox1.Text = "" Then
            Exit Sub
        End If
        Me.TextBox5.ReadOnly = False
        Me.TextBox6.ReadOnly = False
        ' Resetting modificar returns TextBox1 validation to the full lookup, and the cleared
        ' fields are ready for a new branch and quantity.
        modificar = 0
        Call LimpiarDetPrecio()
        Me.TextBox6.Focus()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' DecimalMoneda
    '
    ' Descripcion : Sin accion 13.03.2011
    '----------------------------------------------------------------------------------------------------
    Public Sub DecimalMoneda()

    End Sub


    '----------------------------------------------------------------------------------------------------
    ' cmdGrilla_Click
    '
    ' Descripcion : Muestra la grilla
    '21.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        ' Only makes the grid visible; rows appear at the next CargarGrilla.
        Call Grilla()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdNuevoPre_Click
    '
    ' Descripcion : Crea un nuevo reguistro de Stock Minimo
    '25.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        Call NuevoPrecio()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdGrabarPre_Click
    '
    ' Descripcion : Llama al GrabarStockMinimo para la validacion de los datos
    '
    '25.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        Call GrabarStockMinimo()
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' cmdEliminarPre_Click Sub
    '
    ' Descripcion : Sin accion
    '
    '26.10.2010
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
    End Sub

    'Habilitar Botones Detalles
    Private Sub HabilitarBotonesDet()
        ' Makes the branch and quantity boxes editable. Navigation, product loading and saving an
        ' update all call this.
        Me.TextBox5.ReadOnly = False
        Me.TextBox6.ReadOnly = False
    End Sub
    '*********************************************************************************************************
    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub

    ''' <summary>
    ''' Typing in the product box triggers nothing here; the lookup runs in TextBox1_Validated when
    ''' focus leaves it.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The quantity is read only when GrabarStockMinimo runs, not as it is typed.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
End Class
End Namespace
