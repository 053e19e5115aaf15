' Maintains a vendor's route: the user picks a vendor and a day, builds a list of clients with
' their routes in the in-memory table detClienteVendedor, and saves the whole list through
' SentClientes.InsertarClienteVendedor. Browsing uses dtCodigo, which VerificarDatos loads only
' while CargarVendedor is True. Navigation moves the BindingContext position on dtCodigo, and
' AsignarDataBinds then loads the header and, through CargarDetalle, the detail rows for that
' record. Detail lines are added through a focus relay: TextBox6 validation writes "linea" into
' txtFocus and focuses it, and txtFocus_GotFocus calls agregarDetalle, which appends or overwrites
' a row depending on EstadoDetalle.
Namespace Stock
Partial Public Class RutaVE
    ''' <summary>
    ''' Data-access object behind every load, save and delete on this form.
    ''' </summary>
    Private SentClientes As SentClientes.Clientes = New SentClientes.Clientes
    ''' <summary>
    ''' While True, the next VerificarDatos call reloads dtCodigo from the database. Cancelar and a
    ''' successful delete set it back to True so the browse list is refreshed.
    ''' </summary>
    Private CargarVendedor As Boolean = True
    ''' <summary>
    ''' Colour names captured by ColorChanged and written into ElriVo.xml by _Closing. They are only
    ''' assigned when one of the colour controls raises ColorChanged.
    ''' </summary>
    Dim color1, color2 As String
    Dim TEXT_ANTERIOR, TEXT_ACTUAL As String
    Dim anterior_prioridad, actual_prioridad As String
    ''' <summary>
    ''' dtCodigo is the browse list whose binding position drives the navigation buttons.
    ''' dtDescripcion holds the header data loaded for the current record.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    Dim condicion_guardar As Boolean
    Dim estado_generacion As Integer
    Dim canDecimales As Integer
    Dim ser As BD.ABD
    Dim sqlc, sqlc1, sqlc2 As SqlClient.SqlConnection
    Dim cmd, cmd1, cmd2 As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String
    Dim modificar As Integer = 0
    Dim ultimaLinea As Integer
    Dim detchequera As DataTable = New DataTable("detchequera")
#Enable Warning BC42016 ' Conversión de 'DataSet' a 'DataTable'.
    Dim myDataSet = New DataSet("myDataSet")
#Enable Warning BC42016 ' Conversión de 'DataSet' a 'DataTable'.
    ''' <summary>
    ''' One-based line number of the grid row last clicked, read from the grid's first column
    ''' ("Lin"). Zero means no row is selected; CargarLinea, MakeDataset and EliminarVendedor index
    ''' rows with Linea - 1.
    ''' </summary>
    Dim Linea As Integer
    Dim FuckIt As Integer
    ''' <summary>
    ''' With 0, the next MakeDataset appends a new detail row. With 2, set by CargarLinea, it
    ''' overwrites row Linea - 1 and then goes back to 0.
    ''' </summary>
    Dim EstadoDetalle As Integer
    Dim control As String
    Dim cantidadLineas As Integer
    Dim dt As DataTable = New DataTable("dt")
    ''' <summary>
    ''' In-memory detail built by MakeTable and shown in dgClienteVendedor. InsertarClienteVendedor
    ''' receives the whole table.
    ''' </summary>
    Dim detClienteVendedor As DataTable
    Dim CodTipoVendedor1 As Integer
    Dim CodVendedor1 As Integer
    Dim Codigo1 As String
    Dim CodigoTipo1 As String
    Dim DesVendedor1 As String
    Dim DesTipoVendedor1 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        AsignarEventos(Me)
        'Add any initialization after the InitializeComponent() call

        Limpiar()
        ' Runs after InitializeComponent so that the colour controls exist and Me.Name is set,
        ' because Me.Name forms the configuration keys.
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. The colour names are kept so that closing
    ''' the form can write them back to the configuration file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush throws on an empty rectangle, for example a zero-height client area; the
    ''' empty Catch absorbs that, and Finally still disposes the brush.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Drawing.Brush = Nothing
        Try
            lgBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not lgBrush Is Nothing Then lgBrush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Repaints on every resize so that the gradient is stretched over the new client area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
        Catch ex As Exception

        End Try

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the form colours from ElriVo.xml beside the assembly, under configuration/Usuario.
    ''' The keys are the form name plus "Color1" or "Color2", for example "RutaVEColor1". This runs
    ''' from the constructor, so a missing file or section stops the form from opening.
    ''' </summary>
    Private Sub Configuraciones()
        Dim xmlFile As System.IO.FileInfo
        Dim xmlDoc As System.Xml.XmlDocument
        Dim xmlNode As System.Xml.XmlNode
        Dim CurrentAssembly As System.Reflection.Assembly
        Dim CurrentLocation As String
        Dim NewLocation As String
        ' Get the current assembly.
        CurrentAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        ' Get the location, which includes the file name.
        CurrentLocation = CurrentAssembly.Location
        NewLocation = CurrentLocation
        NewLocation = System.IO.Path.GetDirectoryName(CurrentLocation)

        'FileName=config + tipo + \ElriVo.xml
        xmlFile = New System.IO.FileInfo(NewLocation + "\ElriVo.xml")
        xmlDoc = New System.Xml.XmlDocument()
        xmlDoc.Load(xmlFile.FullName)
        For Each xmlNode In xmlDoc("configuration")("Usuario")
            If xmlNode.Name = "add" Then
                ' Only "add" elements whose key equals the form name plus the suffix are used;
                ' other keys are ignored. If a key appears more than once, the last match sets the
                ' colour.
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(xmlNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(xmlNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it overwrites the value attribute of the form's two colour keys
    ''' with color1 and color2, then saves the whole file. Keys missing from the file are not
    ''' created. There is no Try, so a load or save error escapes from the Closing event.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim xmlFile As System.IO.FileInfo
        Dim xmlDoc As System.Xml.XmlDocument
        Dim xmlNode As System.Xml.XmlNode
        Dim CurrentAssembly As System.Reflection.Assembly
        Dim CurrentLocation As String
        Dim NewLocation As String
        ' Get the current assembly.
        CurrentAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        ' Get the location, which includes the file name.
        CurrentLocation = CurrentAssembly.Location
        NewLocation = CurrentLocation
        NewLocation = System.IO.Path.GetDirectoryName(CurrentLocation)

        'FileName=config + tipo + \ElriVo.xml
        xmlFile = New System.IO.FileInfo(NewLocation + "\ElriVo.xml")
        xmlDoc = New System.Xml.XmlDocument()
        xmlDoc.Load(xmlFile.FullName)
        For Each xmlNode In xmlDoc("configuration")("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Me.color1
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Me.color2
                End If
            End If
        Next
        xmlDoc.Save(xmlFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in texto. Escape (ASCII 27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, delete and new are enabled, save and cancel are disabled,
    ''' and the vendor and day inputs are locked.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdEliminar.Enabled = True
        Me.cmdbuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdNuevo.Enabled = True
        Me.cmdCancelar.Enabled = False
        Me.cmdGrabar.Enabled = False
        Me.TextBox1.Enabled = False
        Me.TextBox4.Enabled = False
    End Sub

    ''' <summary>
    ''' Edit mode, the reverse of HabilitarBotones. It also unlocks client entry in TextBox6 and the
    ''' detail save and delete buttons.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdEliminar.Enabled = False
        Me.cmdbuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdNuevo.Enabled = False
        Me.cmdCancelar.Enabled = True
        Me.cmdGrabar.Enabled = True
        Me.TextBox1.Enabled = True
        Me.TextBox4.Enabled = True
        Me.TextBox6.ReadOnly = False

        Me.cmdGrabarPre.Enabled = True
        Me.cmdEliminarPre.Enabled = True
    End Sub

    ''' <summary>
    ''' Each navigation method calls this first. dtCodigo must already exist (texto creates it)
    ''' because Rows.Clear runs on it before the reload. After a reload, AsignarDataBinds shows the
    ''' record at the current binding position.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarVendedor = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentClientes.DsRecorrerCodigoVendedor(EmpCodigo)
            AsignarDataBinds()
            CargarVendedor = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the header and detail input controls, resets the edit state and unbinds the grid with
    ''' its styles. The rows of detClienteVendedor are left as they are.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.Label5.Text = ""
        Me.Label2.Text = ""
        Me.Label3.Text = ""
        Me.Label18.Text = ""
        modificar = 0
        EstadoDetalle = 0
        Me.dgClienteVendedor.DataSource = Nothing
        dgClienteVendedor.TableStyles.Clear()
    End Sub

    ''' <summary>
    ''' Creates dtCodigo, dtDescripcion and dt, which VerificarDatos needs, then sets captions,
    ''' tooltips and fonts. It also attaches Salir, so calling it more than once would attach the
    ''' Escape handler again.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")
        Me.Label1.Text = "Vendedor*"

        Me.Label7.Text = "Cliente*"
        Me.Label16.Text = "Ruta"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"

        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")


        Me.dgClienteVendedor.CaptionText = "Clientes"

        Me.Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label21.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Me.Label24.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)


        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters here. texto creates dtCodigo and MakeTable creates detClienteVendedor before
    ''' VerificarDatos, which reaches CargarDetalle and clears that table. DeshabilitarBotones puts
    ''' the form in edit mode, but when VerificarDatos loads data, AsignarDataBinds ends with
    ''' HabilitarBotones, so the form opens in browse mode.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        Limpiar()
        DeshabilitarBotones()

        MakeTable()
        MakeDataStyle()
        VerificarDatos()

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        EliminarClienteVendedor()
    End Sub

    ''' <summary>
    ''' Each navigation handler locks detail entry again after moving, through HabilitarBotonesDet.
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

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Switches to edit mode with empty inputs and puts the cursor on the vendor code. Any error is
    ''' reported with a generic message.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Unlocks the vendor code and forces dtCodigo to reload. VerificarDatos then shows the record
    ''' at the reloaded list's binding position and returns to browse mode.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarVendedor = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Deletes by the vendor key held in TextBox1.Tag, after confirmation. On success it reloads
    ''' the browse list (VerificarDatos already calls CargarDetalle once through AsignarDataBinds)
    ''' and loads the detail again.
    ''' </summary>
    Public Sub EliminarClienteVendedor()
        If MsgBox("¿Esta Seguro de Eliminar todas las Listas del Producto? " & vbCrLf & Me.Label2.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            If SentClientes.EliminarTodo(Val(Me.TextBox1.Tag), UsuCodigo, EmpCodigo) = True Then
                Limpiar()
                CargarVendedor = True
                VerificarDatos()
                Mensaje("Registros Eliminados")
                CargarDetalle()
                HabilitarBotonesDet()
                TextBox6.Focus()
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks in order: vendor code, day, then at least one detail row. It stops at the first
    ''' failure and focuses the matching field. Then it saves the vendor key, the day key and the
    ''' whole detail table, and on success clears the inputs and returns to browse mode.
    ''' </summary>
    Public Sub Grabar()
        If TextBox1.Text = "" Then
            Mensaje("Ingrese un Vendedor")
            TextBox1.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese el Día")
            TextBox4.Focus()
        ElseIf Me.detClienteVendedor.Rows.Count = 0 Then
            Mensaje("El movimiento no contiene lineas de Detalle ")
        Else
            If SentClientes.InsertarClienteVendedor(Val(Me.TextBox1.Tag), Val(Me.TextBox4.Tag), UsuCodigo, EmpCodigo, detClienteVendedor) = True Then
                Mensaje("Se ha guardado correctamente el Vendedor")
                Limpiar()
                NuevoVendedor()
                HabilitarBotones()
            Else
                Mensaje("El Vendedor no se ha guardado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting Position on a BindingManagerBase is clamped to the valid range. Primero therefore
    ''' works on any non-empty list. When VerificarDatos reloads, AsignarDataBinds runs twice: once
    ''' there and once here.
    ''' </summary>
    Public Sub Primero()
        Dim reg As Object
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' At the first record the clamp keeps Position at 0. With 5 records, Position 0 minus 1 stays
    ''' 0.
    ''' </summary>
    Public Sub Anterior()
        Dim reg As Object
        VerificarDatos()
        With Me.BindingContext(dtCodigo)
            .Position = .Position - 1
        End With
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' At the last record the clamp keeps Position in place. With 5 records, Position 4 plus 1
    ''' stays 4.
    ''' </summary>
    Public Sub Siguiente()
        Dim reg As Object
        VerificarDatos()
        With Me.BindingContext(dtCodigo)
            .Position = .Position + 1
        End With
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Count - 1 is the last index, for example 4 for 5 records.
    ''' </summary>
    Public Sub Ultimo()
        Dim reg As Object
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Resolves the typed number as a client number in CLIENTES. A returned key of 0 is treated as
    ''' not found. Otherwise the header is loaded for that key.
    ''' </summary>
    Private Sub Buscar()
        If Not TextBox1.Text = "" Then
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox1.Focus()
            Else
                AsignarDataBindsBuscar(Val(Me.TextBox1.Tag))
            End If
        End If
    End Sub

    Private Sub AsignarDataBinds()

        TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Me.Label5.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dtCodigo, "CODRUTEO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentClientes.DsRecorrerDescripcionClienteVendedor(Val(Me.TextBox2.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDIAS"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDIAS"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESDIAS"))

        ' After the bindings are removed, the controls keep the last values they received.
        ' CargarDetalle then reads TextBox2.Tag to load the detail.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label5.DataBindings.Clear()

        ' Loads the detail rows, clears the entry fields and returns to browse mode with detail
        ' entry locked.
        CargarDetalle()
        LimpiarVendedor()
        HabilitarBotonesDet()
        HabilitarBotones()
    End Sub

    ''' <summary>
    ''' Same add-then-clear binding pattern as AsignarDataBinds, but driven by a client key and
    ''' client columns. TextBox2 is not rebound here, so CargarDetalle loads the detail for the key
    ''' TextBox2.Tag already holds.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentClientes.DsRecorrerDescripcionClienteVendedor(CLng(parametro_busqueda), EmpCodigo)
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "RUC"))

        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        CargarDetalle()
        HabilitarBotonesDet()
        HabilitarBotones()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are dropped, and Enter moves to the day field. The '*'
    ''' (42) lookup only fires if StringCadena contains '*'; otherwise KeyAscii is already 0 by the
    ''' time it is checked.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        ' A lookup result is taken only when Campo_clave_tablas is nonzero. The '*' itself is
        ' never typed into the box.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = funcion.Descripcion_Tabla("LTRIM(DESVENDEDOR)", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed vendor number to its key and description. The description lookup runs
    ''' before the not-found check. A key of 0 shows the message and returns focus.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If Not TextBox1.Text = "" Then
            TextBox1.Tag = funcion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text, EmpCodigo)
            Label2.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox1.Tag, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox1.Focus()
            End If
        End If
    End Sub

    Public Sub Grilla()
        If Me.dgClienteVendedor.Visible = True Then
        Else
            Me.dgClienteVendedor.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Only rejects a client that is already in the detail, comparing CodCliente with TextBox6.Tag.
    ''' The loop index runs 1 to Count, so rows are read at i - 1. No row is added here.
    ''' </summary>
    Public Sub GrabarVendedor()
        Dim i As Integer
        If TextBox6.Text = "" Then
            Mensaje("Debe ingresar un Cliente!!")
            TextBox6.Focus()
            Exit Sub
        End If
        Dim cantidadLineas As Integer = detClienteVendedor.Rows.Count
        For i = 1 To cantidadLineas
            If detClienteVendedor.Rows(i - 1).Item("CodCliente") = TextBox6.Tag Then
                Mensaje("Ya existe este codigo en el detalle...!")
                LimpiarVendedor()
                TextBox6.Focus()
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Resets the detail entry. The Tags go to 0, which the rest of the form treats as "nothing
    ''' chosen".
    ''' </summary>
    Public Sub LimpiarVendedor()
        TextBox6.Text = "" : TextBox7.Text = ""
        TextBox6.Tag = 0 : TextBox7.Tag = 0
        Label3.Text = ""
        Label18.Text = ""


    End Sub

    Public Sub NuevoVendedor()
        modificar = 0
        LimpiarVendedor()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' After confirmation, it deletes the detail row at Linea - 1 and then renumbers "Lin" so that
    ''' each row's Lin again equals its index plus 1. MakeDataset, CargarLinea and this method rely
    ''' on that.
    ''' </summary>
    Public Sub EliminarVendedor()


        If MsgBox("Estas Seguro que quieres eliminar el Cliente" & Label3.Tag & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Cliente Vendedor") = MsgBoxResult.Yes Then

            If TextBox6.Text = "" Then
                Mensaje("No se ha elegido un Cliente Para eliminar")
                Exit Sub
            ElseIf TextBox1.Tag = 0 Then
                Mensaje("No se ha seleccionado ningun Cliente")
                Exit Sub
            End If
            Dim ds As New DataSet
            Dim lineaEliminada As Integer
            ' When Linea is 0 the index is -1, Delete throws, and the Catch shows "Seleccione una
            ' linea!". Linea is reset either way.
            lineaEliminada = Linea - 1

            Linea = 0
            Try
                detClienteVendedor.Rows(lineaEliminada).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try

            'Reordenamiento
            Dim j As Integer
            For j = 0 To detClienteVendedor.Rows.Count - 1
                detClienteVendedor.Rows.Item(j).Item("Lin") = j + 1
            Next

            EstadoDetalle = 0
            LimpiarVendedor()
        End If
        Mensaje("Se ha elimando el vendedor")

    End Sub


    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click

    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoVendedor()
    End Sub

    ''' <summary>
    ''' After confirmation, only the duplicate check in GrabarVendedor runs.
    ''' </summary>
    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        If MsgBox("¿Desea agregar este vendedor?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Vendedores") = MsgBoxResult.Yes Then
            GrabarVendedor()
        End If

    End Sub

    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarVendedor()
    End Sub

    ''' <summary>
    ''' Locks detail entry: TextBox6 becomes read-only and both detail buttons are disabled.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox6.ReadOnly = True
        Me.cmdGrabarPre.Enabled = False
        Me.cmdEliminarPre.Enabled = False
        TxtMoneda2.ReadOnly = False
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus to cmdGrabarPre. Unlike TextBox1 and TextBox4, there is no character
    ''' filter here. '*' opens a client lookup with extra columns, and its nonzero result fills the
    ''' key, the number and the description.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdGrabarPre.Focus()

        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Starts adding a detail line. It resolves the client key, where 0 means not found; an empty
    ''' box also gets the message but keeps the focus free to leave. It then fills the name, and the
    ''' route key from the client's CODRUTA, followed by the route number and description.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        TextBox6.Tag = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox6.Text, EmpCodigo)
        If TextBox6.Tag = 0 Then

            Mensaje("Codigo no existe...Verifique!!!")
            If TextBox6.Text = "" Then
            Else
                TextBox6.Focus()
            End If

        Else
            Label3.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO) + NOMBRE", "CLIENTES", "NUMCLIENTE", TextBox6.Text, EmpCodigo)

            ' The route key comes from the client record, and the route number and description are
            ' then looked up in RUTAS by that key.
            TextBox7.Tag = funcion.Validar_Tabla("CODRUTA", "CLIENTES", "CODCLIENTE", TextBox6.Tag, EmpCodigo)
            TextBox7.Text = funcion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox7.Tag, EmpCodigo)
            Label18.Text = funcion.Descripcion_Tabla("DESRUTA", "RUTAS", "CODRUTA", TextBox7.Tag, EmpCodigo)

            Dim i As Integer
            Dim cantidadLineas As Integer = detClienteVendedor.Rows.Count
            For i = 1 To cantidadLineas
                If detClienteVendedor.Rows(i - 1).Item("CodCliente") = TextBox6.Tag Then
                    Mensaje("Ya existe este Cliente en el detalle...!")
                    LimpiarVendedor()
                    TextBox6.Focus()
                    Exit Sub
                End If
            Next
            ' A client not yet in the detail sends focus to txtFocus with "linea".
            ' txtFocus_GotFocus turns that into agregarDetalle.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus through TextBox1, TextBox3, TextBox4 and TextBox6. Up from
    ''' TextBox1 goes to TextBox4.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Hit-tests the click, reads column 0 (Lin) of the clicked row into Linea, selects the row and
    ''' loads it into the entry fields. Any exception, for example from a click outside a data row,
    ''' is ignored.
    ''' </summary>
    Private Sub dgClienteVendedor_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgClienteVendedor.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim h As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea = dgClienteVendedor(h.Row, 0)
            Me.dgClienteVendedor.Select(h.Row)
            CargarLinea()
        Catch ex As Exception
        Finally
        End Try
    End Sub


    Private Sub dgClienteVendedor_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgClienteVendedor.Navigate

    End Sub

    Private Sub TextBox7_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub cmdbuscar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' The table name matches MappingName in MakeDataStyle, so that style applies. Column lookups
    ''' by name also resolve case-insensitively, which is why CargarLinea can use "CODCLIENTE".
    ''' </summary>
    Private Sub MakeTable()
        Dim lin As Integer
        detClienteVendedor = New DataTable("detClienteVendedor")

        Dim Col1 As DataColumn = New DataColumn("Lin")
        Col1.DataType = System.Type.GetType("System.Int64")

        Dim Col2 As DataColumn = New DataColumn("Codigo")
        Col2.DataType = System.Type.GetType("System.String")

        Dim Col3 As DataColumn = New DataColumn("CodCliente")
        Col3.DataType = System.Type.GetType("System.Int64")

        Dim Col4 As DataColumn = New DataColumn("DesCliente")
        Col4.DataType = System.Type.GetType("System.String")

        Dim Col5 As DataColumn = New DataColumn("NumRuta")
        Col5.DataType = System.Type.GetType("System.String")

        Dim Col6 As DataColumn = New DataColumn("DesRuta")
        Col6.DataType = System.Type.GetType("System.String")

        Dim Col7 As DataColumn = New DataColumn("CodRuta")
        Col7.DataType = System.Type.GetType("System.Int64")

        detClienteVendedor.Columns.Add(Col1)
        detClienteVendedor.Columns.Add(Col2)
        detClienteVendedor.Columns.Add(Col3)
        detClienteVendedor.Columns.Add(Col4)
        detClienteVendedor.Columns.Add(Col5)
        detClienteVendedor.Columns.Add(Col6)
        detClienteVendedor.Columns.Add(Col7)


    End Sub

    ''' <summary>
    ''' With EstadoDetalle 0 it appends a row whose Lin is Count + 1 and fills it at index Lin - 1.
    ''' With 3 rows, the new row gets Lin 4 at index 3.
    ''' </summary>
    Public Sub MakeDataset()
        Dim rowSelect As DataRow
        If EstadoDetalle = 0 Then
            ' Lin stays equal to position plus 1 because rows are only appended here and
            ' EliminarVendedor renumbers after deletes.
            Dim lin As Integer = detClienteVendedor.Rows.Count + 1
            rowSelect = detClienteVendedor.NewRow
            rowSelect("Lin") = lin
            detClienteVendedor.Rows.Add(rowSelect)
            detClienteVendedor.Rows(lin - 1).Item("Codigo") = TextBox6.Text
            detClienteVendedor.Rows(lin - 1).Item("CodCliente") = TextBox6.Tag
            detClienteVendedor.Rows(lin - 1).Item("DesCliente") = Label3.Text
            detClienteVendedor.Rows(lin - 1).Item("DesRuta") = Label18.Text
            detClienteVendedor.Rows(lin - 1).Item("NumRuta") = TextBox7.Text
            detClienteVendedor.Rows(lin - 1).Item("CodRuta") = TextBox7.Tag

        Else
            ' Edit case: overwrites the row chosen by CargarLinea, records its index in
            ' ultimaLinea, then clears Linea and EstadoDetalle so the next line is appended.
            detClienteVendedor.Rows(Linea - 1).Item("Codigo") = TextBox6.Text
            detClienteVendedor.Rows(Linea - 1).Item("CodCliente") = TextBox6.Tag
            detClienteVendedor.Rows(Linea - 1).Item("DesCliente") = Label3.Text
            detClienteVendedor.Rows(Linea - 1).Item("DesRuta") = Label18.Text
            detClienteVendedor.Rows(Linea - 1).Item("NumRuta") = TextBox7.Text
            detClienteVendedor.Rows(Linea - 1).Item("CodRuta") = TextBox7.Tag
            ultimaLinea = Linea - 1
            Linea = 0

            EstadoDetalle = 0
        End If

    End Sub

    ''' <summary>
    ''' Shows Lin, Codigo, DesCliente and DesRuta. CodCliente, NumRuta and CodRuta stay in the table
    ''' but are hidden, because a table style shows only the columns it lists. Existing styles are
    ''' cleared first so repeated calls do not stack styles.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim A1 As New DataGridTableStyle
        A1.MappingName = "detClienteVendedor"
        A1.AlternatingBackColor = Color.LightGray

        A1.AllowSorting = False

        Dim C1 As New DataGridTextBoxColumn
        C1.MappingName = "Lin"
        C1.HeaderText = "Nº"
        C1.Width = 50
        A1.GridColumnStyles.Add(C1)

        C1 = New DataGridTextBoxColumn

        C1.MappingName = "Codigo"
        C1.HeaderText = "Codigo"
        C1.Width = 80
        A1.GridColumnStyles.Add(C1)

        C1 = New DataGridTextBoxColumn
        C1.MappingName = "DesCliente"
        C1.HeaderText = "Cliente"
        C1.Width = 150
        A1.GridColumnStyles.Add(C1)

        C1 = New DataGridTextBoxColumn
        C1.MappingName = "DesRuta"
        C1.HeaderText = "Ruta"
        C1.Width = 150
        A1.GridColumnStyles.Add(C1)

        A1.SelectionBackColor = Color.PaleGreen
        Me.dgClienteVendedor.ReadOnly = True
        Me.dgClienteVendedor.TableStyles.Clear()
        Me.dgClienteVendedor.TableStyles.Add(A1)

    End Sub

    ''' <summary>
    ''' Adds or updates the row. Finally rebinds the grid whatever happens, making the last row
    ''' current, or unbinds the grid when the table is empty.
    ''' </summary>
    Public Sub agregarDetalle()
        Try
            MakeDataset()
        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
            MakeDataStyle()
            Me.dgClienteVendedor.DataSource = detClienteVendedor
            If detClienteVendedor.Rows.Count <> 0 Then
                Dim fila As Integer = detClienteVendedor.Rows.Count - 1
                Dim cell As New DataGridCell(fila, 0)
                dgClienteVendedor.CurrentCell = cell
            Else
                dgClienteVendedor.TableStyles.Clear()

                Me.dgClienteVendedor.DataSource = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the detail for TextBox2.Tag. It clears detClienteVendedor and, for each database
    ''' row, fills the entry controls and calls MakeDataset, reusing the path of manual entry. It
    ''' relies on EstadoDetalle being 0 so that each row is appended.
    ''' </summary>
    Public Sub CargarDetalle()

        Dim dt As DataTable = New DataTable
        detClienteVendedor.Rows.Clear()
        dt.Rows.Clear()
        dt = SentClientes.CargarClienteVendedor(Val(Me.TextBox2.Tag), EmpCodigo)
        LimpiarVendedor()
        Try

            Dim i As Integer
            Dim cantidadLineas As Integer
            cantidadLineas = dt.Rows.Count - 1

            ' CStr of a null column throws. The loop then stops, the MsgBox shows the error, and
            ' the rows already loaded stay in the grid.
            For i = 0 To cantidadLineas
                Me.TextBox6.Text = CStr(dt.Rows.Item(i).Item("CODIGO"))
                Me.TextBox6.Tag = dt.Rows.Item(i).Item("CODCLIENTE")
                Me.Label3.Text = CStr(dt.Rows.Item(i).Item("NOMBRE"))
                Me.TextBox7.Text = CStr(dt.Rows.Item(i).Item("NUMRUTA"))
                Me.TextBox7.Tag = dt.Rows.Item(i).Item("CODRUTA")
                Me.Label18.Text = CStr(dt.Rows.Item(i).Item("DESRUTA"))
                MakeDataset()
                LimpiarVendedor()
            Next
        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
            MakeDataStyle()
            Me.dgClienteVendedor.DataSource = detClienteVendedor
            If detClienteVendedor.Rows.Count <> 0 Then
                Dim fila As Integer = detClienteVendedor.Rows.Count - 1
                Dim cell As New DataGridCell(fila, 0)
                dgClienteVendedor.CurrentCell = cell
            Else
                dgClienteVendedor.TableStyles.Clear()

                Me.dgClienteVendedor.DataSource = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies row Linea - 1 into the entry fields. EstadoDetalle 2 makes the next MakeDataset
    ''' overwrite this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        Me.TextBox6.Tag = detClienteVendedor.Rows(Linea - 1).Item("CODCLIENTE")
        Me.TextBox6.Text = detClienteVendedor.Rows(Linea - 1).Item("CODIGO")
        Me.Label3.Text = detClienteVendedor.Rows(Linea - 1).Item("DESCLIENTE")
        Me.TextBox7.Tag = detClienteVendedor.Rows(Linea - 1).Item("CODRUTA")
        Me.TextBox7.Text = detClienteVendedor.Rows(Linea - 1).Item("NUMRUTA")
        Me.Label18.Text = detClienteVendedor.Rows(Linea - 1).Item("DESRUTA")

        EstadoDetalle = 2

        Me.TextBox6.Focus()
        Dim ua, ub, uc As Decimal


    End Sub

    ''' <summary>
    ''' txtFocus.Text carries the relay state. "linea" adds the detail row once and switches to
    ''' "agregarNuevoDetalle()".
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If Me.txtFocus.Text = "linea" Then
            Me.txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If TextBox6.Text = "0" Then
                Mensaje("Ingrese el Precio de venta")
                TextBox6.Focus()
                Exit Sub
            Else
                TextBox6.Focus()
            End If
        End If
        ' Reached in the same call right after an add, so the entry fields are cleared straight
        ' away. Later focus with this value only clears; "nolimpiar" refocuses without clearing.
        If Me.txtFocus.Text = "agregarNuevoDetalle()" Then
            LimpiarVendedor()
            TextBox6.Focus()
        End If
        If Me.txtFocus.Text = "nolimpiar" Then
            TextBox6.Focus()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Resolves the typed day number to its key in CIRCUITODIAS, where 0 means not found. On
    ''' success the text is replaced by the stored NUMDIAS and the description is shown.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        TextBox4.Tag = funcion.Validar_Tabla("CODDIAS", "CIRCUITODIAS", "NUMDIAS", TextBox4.Text, EmpCodigo)
        If TextBox4.Tag = 0 Then

            Mensaje("Codigo no existe...Verifique!!!")
            If TextBox4.Text = "" Then
            Else
                TextBox4.Focus()
            End If

        Else
            TextBox4.Text = funcion.Descripcion_Tabla("NUMDIAS", "CIRCUITODIAS", "CODDIAS", TextBox4.Tag, EmpCodigo)
            Label5.Text = funcion.Descripcion_Tabla("DESDIAS", "CIRCUITODIAS", "CODDIAS", TextBox4.Tag, EmpCodigo)
        End If

    End Sub

    ''' <summary>
    ''' Same filter as TextBox1_KeyPress: characters outside StringCadena are dropped, and Enter
    ''' moves to TextBox6. '*' opens the day lookup, and its nonzero result fills the key, the
    ''' number and the description.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CIRCUITODIAS", "DESDIAS", "CODDIAS", "NUMDIAS", "Buscar Dias", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = funcion.Descripcion_Tabla("LTRIM(DESDIAS)", "CIRCUITODIAS", "CODDIAS", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
