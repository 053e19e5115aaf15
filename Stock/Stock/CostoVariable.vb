' Runs a WinForms screen for viewing and editing variable costs per branch, each tied to a
' programme or cost centre, a service and a date range. At load the form builds its tables,
' fetches the list of branch codes and shows the first branch: bindings copy that branch's data
' into the text boxes, and the grid is filled with its cost rows. The navigation buttons move the
' currency position over the branch-code table and reload the branch data each time. Clicking a
' grid row puts the form in edit mode, and GrabarPrecio then updates that row instead of inserting
' one. The gradient colours are read from ElriVo.xml when the form is built and written back when
' it closes.
Imports MetroFramework
Imports sentCostoVariable.CostoVariable
Imports Reportes
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Imports WinPopup
Imports MetroFramework.Forms

Namespace Stock
Partial Public Class CostoVariable
    ''' <summary>
    ''' Data-access object used for every query on this screen: the branch code list, branch
    ''' descriptions, the cost rows, and inserts, updates and deletes.
    ''' </summary>
    Dim sentCostoVariable As New sentCostoVariable.CostoVariable
    ''' <summary>
    ''' When True, the next call to VerificarDatos reloads dtCodigo and rebinds. VerificarDatos sets
    ''' it back to False, so navigation does not query again. Eliminar and Cancelar set it to True
    ''' to force a reload.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names kept for _Closing, which writes them to ElriVo.xml. They are updated only in
    ''' ColorChanged.
    ''' </summary>
    Dim color1, color2 As String
    Dim TEXT_ANTERIOR, TEXT_ACTUAL As String
    Dim anterior_prioridad, actual_prioridad As String
    ''' <summary>
    ''' Created in texto. VerificarDatos and limpiarDataBinds clear their rows, so texto must run
    ''' before either of them.
    ''' </summary>
    Dim dtCodigo, dtDescripcion, dt As DataTable
    Dim condicion_guardar As Boolean
    Dim estado_generacion As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Key of the cost row picked in the grid. It is set in dGPrecio_MouseUp and passed to
    ''' Modificar only when modificar is 1.
    ''' </summary>
    Dim codCostoVariable As Long
    Dim listabase, porcentaje, redondeo As String
    ''' <summary>
    ''' 0 means a save inserts a new cost row; 1 means it updates the row clicked in the grid.
    ''' Limpiar, NuevoPrecio and the start of dGPrecio_MouseUp reset it to 0.
    ''' </summary>
    Dim modificar As Integer = 0

    ''' <summary>
    ''' Limpiar empties the fields and grid before Configuraciones loads the saved colours. The
    ''' tables and captions are built later, in texto, from _Load.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Principal.AsignarEventos(Me)
        Limpiar()
        Configuraciones()
    End Sub


#Region "COLOR - FONDO - GRILLA"

    ''' <summary>
    ''' Refresh repaints the gradient at once. The colour names are kept so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub

    'cambiar el fondo del formulario
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client
        ' area in place of the normal background.
        Dim Degrade As System.Drawing.Brush
        Try
            ' A zero-size client area, as when the form is minimised, makes the
            ' LinearGradientBrush constructor throw. The empty Catch then skips painting, and
            ' Finally disposes the brush only if it was created.
            Degrade = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Degrade, ClientRectangle)
        Catch ex As Exception
        Finally
            If Not Degrade Is Nothing Then Degrade.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The grid style is rebuilt because the Servicio column width depends on the form width.
    ''' Refresh then redraws the gradient at the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

#End Region

    ' ----- CONFIGURACIONES EXTERNAS
    Private Sub Configuraciones()
        ' ------- COLOR FONDO DE PANTALLA
        Dim assembleA As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly()
        ' The folder is taken from the assembly's location, so the XML file must sit beside the
        ' executable.
        Dim dubicaionDll__1 As String = assembleA.Location
        Dim dubicaionDll__2 As String = dubicaionDll__1
        dubicaionDll__2 = Path.GetDirectoryName(dubicaionDll__1)
        ' ElriVo.xml is read from the folder of the executing assembly. XmlDocument.Load throws
        ' if the file is missing, and nothing here catches it.
        Dim file__1 As New FileInfo(dubicaionDll__2 & "\ElriVo.xml")
        Dim doc_xml__1 As XmlDocument = New XmlDocument()
        doc_xml__1.Load(file__1.FullName)
        ' Only <add> elements under configuration/Usuario are read. Keys are this form's Name plus
        ' "Color1" or "Color2", so each form keeps its own pair of colours in the shared file.
        For Each node__2 As XmlNode In doc_xml__1("configuration")("Usuario")
            If node__2.Name = "add" Then
                If node__2.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color1") Then
                    TopLeftColor.Color = Color.FromName(node__2.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node__2.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color2") Then
                    BottomRightColor.Color = Color.FromName(node__2.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads ElriVo.xml again and replaces the two colour entries for this form. Other entries in
    ''' the file are kept unchanged.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' ------- COLOR FONDO DE PANTALLA
        Dim assembleA As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly()
        Dim dubicaionDll__1 As String = assembleA.Location
        Dim dubicaionDll__2 As String = dubicaionDll__1
        dubicaionDll__2 = Path.GetDirectoryName(dubicaionDll__1)
        Dim file__1 As New FileInfo(dubicaionDll__2 & "\ElriVo.xml")
        Dim doc_xml__1 As XmlDocument = New XmlDocument()
        doc_xml__1.Load(file__1.FullName)
        For Each node__2 As XmlNode In doc_xml__1("configuration")("Usuario")
            If node__2.Name = "add" Then
                If node__2.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color1") Then
                    node__2.Attributes.GetNamedItem("value").Value = color1
                End If
                If node__2.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color2") Then
                    node__2.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' Writes over the file in place. An exception here comes out of the Closing handler,
        ' because nothing catches it.
        doc_xml__1.Save(file__1.FullName)
    End Sub
#Region "SALIR DEL FORMULARIO"


    ''' <summary>
    ''' Wired to the form's KeyPress in texto.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            ' ASCII 27 is Escape, which closes the form.
            Case 27
                Me.Close()
        End Select
    End Sub

    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

#End Region

#Region "NUEVO - MODIFICAR - CANCELAR - ELIMINAR"

    ''' <summary>
    ''' Queries the branch list only on the first call after CargarDatos is set. Later calls do
    ''' nothing, so the navigation methods can call it each time without extra database work.
    ''' </summary>
    Public Sub VerificarDatos()
        If (CargarDatos = True) Then
            ' Clearing the old table before replacing it needs the instance made in texto. Calling
            ' this before texto would fail on Nothing.
            dtCodigo.Rows.Clear()
            dtCodigo = sentCostoVariable.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the header and detail fields, unbinds the grid and drops its styles. It also returns
    ''' to insert mode with modificar = 0.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TxtMoneda1.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        modificar = 0
        dGCosto.DataSource = Nothing
        dGCosto.TableStyles.Clear()
    End Sub

#End Region

#Region "ASIGNACION DE TEXTOS PARA GLOSA"

    ''' <summary>
    ''' Builds the three working tables, labels, captions and tooltips. _Load calls it first,
    ''' because VerificarDatos and limpiarDataBinds depend on the tables it creates.
    ''' </summary>
    Public Sub texto()

        ' These tables only need to exist at this point: dtCodigo and dtDescripcion are replaced
        ' by query results, and dt by CargarCosto in CargarGrilla.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")

        Label1.Text = "Sucursal" + "*"
        Label6.Text = "Programa/Centro de Costo" + "*"
        Label7.Text = "Servicio" + "*"
        Label14.Text = "Desde"
        Label12.Text = "Hasta"
        Label10.Text = "Costo Variable"

        ' ETIQUETAS BOTONES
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

        dGCosto.CaptionText = "Costos Variables"
        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)


        ' Added at run time, not with Handles, so Escape closing only takes effect once texto has
        ' run.
        AddHandler KeyPress, AddressOf Salir

    End Sub

#End Region

#Region "AL CARGAR"

    ' ------------------- AL CARGAR EL FORMULARIO

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: texto creates dtCodigo before VerificarDatos clears and loads it.
        texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

#End Region

#Region "CLICKS"

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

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

#End Region


    '************************************************************************************

    '============================ INSERT - UPDATE - DELETE ================================

    '************************************************************************************
#Region "NUEVO"
    ''' <summary>
    ''' Empties the form, turns off record navigation and deletion, and puts the cursor on the
    ''' search button. The user must choose a branch before the other buttons return.
    ''' </summary>
    Public Sub Nuevo()
        '***NUEVO***
        Try
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
        Catch ex0 As Exception
            Mensaje("Ha ocurrido un error grave!!")

        Finally

        End Try
    End Sub

#End Region

#Region "ELIMINAR "

    ''' <summary>
    ''' Deletes every variable cost of the branch shown, using the code in TextBox1.Tag. Nothing
    ''' happens if no branch number is on screen.
    ''' </summary>
    Public Sub Eliminar()
        '***ELIMINAR***

        If TextBox1.Text.Trim.Length <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Esta seguro de eliminar los costos variables de la Sucursal " & Label2.Text & "?"
            frm.ShowDialog()

            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' On success the form is cleared and CargarDatos is reset, so the branch list is
                ' fetched again. A branch with no costs left then drops out of the navigation
                ' list.
                If sentCostoVariable.EliminarTodo(Val(TextBox1.Tag), Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registros Eliminados")
                    CargarGrilla()
                    HabilitarBotonesDet()
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
    End Sub

#End Region


    '************************************************************************************

    '============================== CANCELAR Y NAVEGAR ====================================

    '************************************************************************************
#Region "CANCELAR"

    ''' <summary>
    ''' Drops any search or edit, makes the branch number editable again and reloads the branch list
    ''' from the database. This returns the form to the state it has after load.
    ''' </summary>
    Public Sub Cancelar()
        '***CANCELAR***
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub

#End Region

#Region "COD. NaVEGACION"
    '************************************************************************************

    '========================== NAVEGACION EN LOS FICHEROS ================================

    '************************************************************************************

    Public Sub Primero()
        '***PRIMERO***
        VerificarDatos()
        ' The CurrencyManager for dtCodigo holds the navigation position. AsignarDataBinds reads
        ' the current row through the Tag binding.
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        '***ANTERIOR***
        VerificarDatos()
        ' CurrencyManager keeps the position inside the list. At the first row, Position -= 1
        ' stays at 0 and the same branch is reloaded.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub

    Public Sub Siguiente()
        '***SIGUIENTE***
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub

    Public Sub Ultimo()
        '***ULTIMO***
        VerificarDatos()
        ' With 5 branch codes, Count is 5 and the position becomes 4, the last row.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

#End Region
#Region "BUSCAR"

    ''' <summary>
    ''' Opens the lookup limited to branches that appear in COSTOVARIABLELISTA, so only branches
    ''' that have costs can be chosen.
    ''' </summary>
    Private Sub Buscar()

        Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursales", "CODSUCURSAL IN (SELECT CODSUCURSAL FROM COSTOVARIABLELISTA) AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

        ' A zero key is treated as no selection, and the form stays as it was.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            TextBox5.Focus()
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Removes bindings from the four header controls and empties dtDescripcion, so the next
    ''' binding pass starts with no stale rows.
    ''' </summary>
    Private Sub limpiarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label13.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
    End Sub


#Region "INICIO - FIN"
    ''' <summary>
    ''' Loads the branch at dtCodigo's current position. A Tag binding first copies the branch code
    ''' into TextBox1.Tag. That code then fetches the descriptive row into dtDescripcion, whose
    ''' fields are copied into the boxes and labels. The order is required: the description query
    ''' reads TextBox1.Tag.
    ''' </summary>
    Private Sub AsignarDataBinds()

        limpiarDataBinds()

        ' ASIGNACIONES DE PARAMETROS
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUCURSAL"))

        ' VACIA DESCRIPCION
        dtDescripcion.Rows.Clear()

        ' VACIA LOS RESULTADOS A LA DESCRIPCION
        dtDescripcion = sentCostoVariable.DsRecorrerDescripcion(Val(TextBox1.Tag), Principal.EmpCodigo)

        ' ASIGNACIONES DE RESULTADOS A LA DESCRIPCION OBTENIDOS
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))

        ' Adding each binding copies the current row's value into the control. Clearing the
        ' bindings right away keeps the values on screen without leaving the controls tied to
        ' dtDescripcion.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label13.DataBindings.Clear()


        ' CargarGrilla needs TextBox1.Text and Tag filled by the steps above. If TextBox1 is
        ' empty, it skips filling the grid.
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()

    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the branch code comes from a search or a typed number instead
    ''' of dtCodigo's position. Navigation is not moved.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)

        LimpiarDetPrecio()
        limpiarDataBinds()

        ' The String parameter receives a Long or Double key from callers, converted implicitly.
        dtDescripcion = sentCostoVariable.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label13.DataBindings.Clear()


        CargarGrilla()
        ' This second clear runs after the grid is loaded. It empties the detail fields, so only
        ' the branch number and name stay filled.
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

#End Region
#Region "TEXTBOX1"

    ''' <summary>
    ''' Filters keys for the branch number. Characters not in StringCadena are swallowed. Enter
    ''' moves to the programme box, and an asterisk opens the branch lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in the allowed set. KeyAscii then
        ' becomes 0, and e.Handled is set at the end to discard the key.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' ASCII 13 is Enter. It only gets here if Enter is in StringCadena; otherwise it was
        ' already zeroed.
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        ' ASCII 42 is the asterisk. The lookup runs only while the box is editable, and e.Handled
        ' keeps the asterisk out of the text.
        If KeyAscii = 42 And TextBox1.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key means the lookup was closed without a choice, so the typed values are
            ' left as they were.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If KeyAscii = 42 And TextBox5.ReadOnly = False Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Programa/Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If KeyAscii = 42 And TextBox6.ReadOnly = False Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "ACTUALIZARSTOCK = 0 And CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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

    ''' <summary>
    ''' Enter in the amount box saves the detail row. It only works if Enter is part of
    ''' StringCadena.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter in the amount box saves the detail row, because GrabarPrecio runs on this
            ' keystroke. This happens only when Enter is in StringCadena; otherwise the check
            ' above has already zeroed it.
            If KeyAscii = 13 Then
                GrabarPrecio()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move through one loop of fields: TextBox1, TextBox5, TextBox6, Fecha1, Fecha2,
    ''' TxtMoneda1 and back to TextBox1. The other KeyDown handlers keep the same order.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In insert mode, checks the typed branch number, shows the result message and reloads that
    ''' branch's data and grid.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If modificar = 0 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        Else
            ' In edit mode the branch cannot change. The number is rebuilt from the code kept in
            ' the Tag, which undoes any typing.
            TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox1.Tag), EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Shows the message from validation_codigo_tabla_dependiente for the typed programme number.
    ''' TextBox5, Label13 and cmdEliminar are passed along to that call.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox6, Label3, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub
#End Region


#Region "GRILLA Y DETALLES"

    ''' <summary>
    ''' Fetches the cost rows of the branch whose code is in TextBox1.Tag. They are shown only while
    ''' the grid is visible and a branch number is on screen; otherwise the grid is left as it was.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = sentCostoVariable.CargarCosto(Val(TextBox1.Tag))

        Dim k As Integer

        ' Each COSTOVARIABLE value is passed through CDec and stored back in the same column.
        For k = 0 To dt.Rows.Count - 1
            dt.Rows(k).Item("COSTOVARIABLE") = CDec(dt.Rows(k).Item("COSTOVARIABLE"))
        Next
        ' An empty result removes both the style and the data source, so no old rows from another
        ' branch stay visible.
        If dGCosto.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then

                DGStyle()
                dGCosto.DataSource = dt
                ' Puts the current cell on the last row. With 3 rows, that is row 2, column 0.
                Dim row1 As Integer = dt.Rows.Count - 1
                Dim myCell As New DataGridCell(row1, 0)
                dGCosto.CurrentCell = myCell

            Else
                dGCosto.TableStyles.Clear()
                dGCosto.DataSource = Nothing
            End If
        End If
        TextBox5.Focus()




    End Sub

    ''' <summary>
    ''' Makes the grid visible. It does not load data; CargarGrilla fills the grid on its next call.
    ''' </summary>
    Public Sub Grilla()

        If dGCosto.Visible Then

        Else
            dGCosto.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Builds the column layout for the cost grid. dGPrecio_MouseUp reads cells by position in this
    ''' order: 0 branch number, 1 service code, 3 programme number, 5 cost, 6 start date, 7 end
    ''' date. Reordering columns here breaks that handler.
    ''' </summary>
    Private Sub DGStyle()
        Dim tableStylePresupuesto As New DataGridTableStyle
        ' A DataGrid applies a table style only to a DataTable with the same name, so the table
        ' from CargarCosto must be named RESULTADO.
        tableStylePresupuesto.MappingName = "RESULTADO"
        tableStylePresupuesto.AlternatingBackColor = Color.LightGray

        Dim txcolumn As New DataGridTextBoxColumn
        txcolumn.MappingName = "NUMSUCURSAL"
        txcolumn.HeaderText = "Sucursal"
        ' Width 0 hides the branch number column but keeps it at index 0, where dGPrecio_MouseUp
        ' reads it.
        txcolumn.Width = 0
        tableStylePresupuesto.GridColumnStyles.Add(txcolumn)

        txcolumn = New DataGridTextBoxColumn
        txcolumn.MappingName = "CODIGOBARRA"
        txcolumn.HeaderText = "Cod. Servicio"
        txcolumn.Width = 80
        tableStylePresupuesto.GridColumnStyles.Add(txcolumn)

        txcolumn = New DataGridTextBoxColumn
        txcolumn.MappingName = "DESPRODUCTO"
        txcolumn.HeaderText = "Servicio"
        ' The service column takes the width left over. For a form 1200 pixels wide, it is 350.
        txcolumn.Width = (Me.Width) - (850)
        tableStylePresupuesto.GridColumnStyles.Add(txcolumn)

        txcolumn = New DataGridTextBoxColumn
        txcolumn.MappingName = "NUMCENTRO"
        txcolumn.HeaderText = "Cod Programa"
        txcolumn.Width = 80
        tableStylePresupuesto.GridColumnStyles.Add(txcolumn)

        txcolumn = New DataGridTextBoxColumn
        txcolumn.MappingName = "DESCENTRO"
        txcolumn.HeaderText = "Programa"
        txcolumn.Width = 200
        tableStylePresupuesto.GridColumnStyles.Add(txcolumn)

        txcolumn = New DataGridTextBoxColumn
        txcolumn.MappingName = "COSTOVARIABLE"
        txcolumn.HeaderText = "Costo"
        txcolumn.Width = 120
        tableStylePresupuesto.GridColumnStyles.Add(txcolumn)

        txcolumn = New DataGridTextBoxColumn
        txcolumn.MappingName = "FECHAINI"
        txcolumn.HeaderText = "Desde"
        txcolumn.Width = 100
        tableStylePresupuesto.GridColumnStyles.Add(txcolumn)

        txcolumn = New DataGridTextBoxColumn
        txcolumn.MappingName = "FECHAFIN"
        txcolumn.HeaderText = "Hasta"
        txcolumn.Width = 100
        tableStylePresupuesto.GridColumnStyles.Add(txcolumn)

        tableStylePresupuesto.SelectionBackColor = Color.PaleGreen
        ' Styles are replaced, not added. This matters because DGStyle runs on every resize and
        ' every grid load.
        dGCosto.TableStyles.Clear()
        dGCosto.TableStyles.Add(tableStylePresupuesto)
        dGCosto.ReadOnly = True
        dGCosto.CaptionText = "Precios"

    End Sub

    ''' <summary>
    ''' Copies the clicked cost row into the detail fields and turns on edit mode. The displayed
    ''' numbers are turned back into codes and descriptions, and the row key is then looked up, so
    ''' GrabarPrecio can update this exact row.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGCosto.MouseUp
        Try
            ' Reset first, so an exception partway through leaves the form in insert mode rather
            ' than editing with half-filled keys.
            modificar = 0
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim DGHit As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' HitTest gives row -1 for clicks on headers, the caption or empty space below the
            ' rows. Those are ignored.
            If DGHit.Row = -1 Then
                Exit Sub
            Else
                ' Cell indexes follow the column order built in DGStyle.
                TextBox1.Text = dGCosto.Item(DGHit.Row, 0)
                TextBox5.Text = dGCosto.Item(DGHit.Row, 3)
                TextBox6.Text = dGCosto.Item(DGHit.Row, 1)
                Fecha1.Text = dGCosto.Item(DGHit.Row, 6)
                Fecha2.Text = dGCosto.Item(DGHit.Row, 7)
                '-------------------------------
                TextBox5.Tag = funcion.Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox5.Text.Trim, EmpCodigo)
                ' The code found from the number in the line above is used to get the description.
                ' The two calls must stay in this order.
                Label13.Text = funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", TextBox5.Tag, EmpCodigo)
                '-------------------------------
                TextBox6.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo)
                Label3.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, EmpCodigo)
                '-------------------------------
                TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                ' The branch name is looked up by number, not by code, unlike the programme and
                ' service lookups above.
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, Principal.EmpCodigo)
                ' Set only after every field and key is filled, so GrabarPrecio takes the update
                ' path only after a complete load.
                modificar = 1
                DecimalMoneda()
                TxtMoneda1.TextoSQL(CDec(dGCosto.Item(DGHit.Row, 5)))
                dGCosto.Select(DGHit.Row)
                cmdSiguiente.Enabled = True
                TextBox5.ReadOnly = False
                TextBox6.ReadOnly = False
                TxtMoneda1.ReadOnly = False
                Fecha2.ReadOnly = False
                ' Finds the key of the cost row from the service, programme and branch codes plus
                ' both dates. It is held for Modificar.
                codCostoVariable = funcion.getCodigoCostoVariable(TextBox6.Tag, TextBox5.Tag, TextBox1.Tag, Fecha1.FechaCadena, Fecha2.FechaCadena)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            TxtMoneda1.Focus()
        End Try
        ' The amount text is saved after Finally has moved focus to the amount box.
        TEXT_ANTERIOR = TxtMoneda1.Text
    End Sub

    ''' <summary>
    ''' Checks the detail fields in screen order and stops at the first problem, focusing that
    ''' field. It then inserts or updates depending on modificar.
    ''' </summary>
    Public Sub GrabarPrecio()

        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese un Programa")
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese un Servicio")
            TextBox6.Focus()
            Exit Sub
        End If

        If Fecha1.Text = "" Then
            Mensaje("Ingrese una fecha para el periodo de vigencia del costo variable")
            Fecha1.Focus()
            Exit Sub
        End If

        ' Fecha1 must be exactly 10 characters long, or the save stops.
        If Fecha1.Text.Trim.Length <> 10 Then
            Mensaje("Asegúrese de haber ingresado la fecha correctamente")
            Fecha1.Focus()
            Exit Sub
        End If

        ' The end date is optional. When FechaCadena is empty, the order check is skipped and an
        ' empty end date is passed on.
        If Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha ingresada debe ser mayor a la fecha de inicio")
                Fecha2.Focus()
                Exit Sub
            End If
        End If

            ' Implicit conversion from text. An empty or non-numeric amount is reported and
            ' the save stops.
            Dim listPrecioVenta As Decimal
            Try
                listPrecioVenta = TxtMoneda1.Text
            Catch ex As InvalidCastException
                Mensaje("Ingrese un costo variable válido")
                TxtMoneda1.Focus()
                Exit Sub
            End Try

            TxtMoneda1.Enabled = True

            ' modificar 0 adds a new row. modificar 1 updates the row chosen in the grid,
            ' identified by codCostoVariable.
            If modificar <> 1 Then
                If (sentCostoVariable.Insertar(Val(TextBox6.Tag), Val(TextBox5.Tag),
                                            Val(TextBox1.Tag), listPrecioVenta, Fecha1.FechaCadena, Fecha2.FechaCadena,
                                            Principal.UsuCodigo, Principal.EmpCodigo)) Then
                    Mensaje("Datos guardados correctamente")
                    CargarGrilla()
                    NuevoPrecio()
                    HabilitarBotones()
                Else
                    Mensaje("Ha ocurrido un error. Verifique los datos")
                End If
            Else
                ' The codes come from the Tags set in dGPrecio_MouseUp. Val turns a missing Tag
                ' into 0.
                If (sentCostoVariable.Modificar(Val(TextBox6.Tag), Val(TextBox5.Tag),
                                                Val(TextBox1.Tag), listPrecioVenta, Fecha1.FechaCadena, Fecha2.FechaCadena,
                                                Principal.UsuCodigo, Principal.EmpCodigo, codCostoVariable)) Then
                    Mensaje("Datos guardados correctamente")
                    CargarGrilla()
                    NuevoPrecio()
                    HabilitarBotones()
                Else
                    Mensaje("Ha ocurrido un error. Verifique los datos")
                End If
            End If


    End Sub

    Public Sub LimpiarDetPrecio()
        TextBox6.Text = ""
        TextBox5.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        TxtMoneda1.Text = ""
    End Sub

    ''' <summary>
    ''' Returns the detail area to insert mode for the user's own branch, SucCodigo. After a save,
    ''' the header shows that branch rather than the one just edited.
    ''' </summary>
    Public Sub NuevoPrecio()
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        ' The branch number comes from the code, then the name from that number. This two-step
        ' lookup depends on the order of these lines.
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, EmpCodigo)

        modificar = 0
        LimpiarDetPrecio()

        TextBox1.Focus()
    End Sub




    ''' <summary>
    ''' Deletes one cost row. The row is identified by the service, programme and branch codes plus
    ''' the amount text and start date now in the detail fields.
    ''' </summary>
    Public Sub EliminarPrecio()
        '***ELIMINAR***

        If MsgBox("¿Esta Seguro de Eliminar el Costo Variable? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atención!") = MsgBoxResult.Yes Then

            ' This check runs only after the user confirms. Answering Yes with no service chosen
            ' shows a message instead of deleting.
            If TextBox6.Text = "" Then
                Mensaje("No ha seleccionado una producto")
                Exit Sub
            End If

            ' On success the grid is reloaded and the detail area goes back to the user's branch
            ' in insert mode.
            If (sentCostoVariable.Eliminar(Val(TextBox6.Tag), Val(TextBox5.Tag),
                                           Val(TextBox1.Tag),
                                           TxtMoneda1.Text, Fecha1.FechaCadena, Principal.UsuCodigo, Principal.EmpCodigo)) Then
                Mensaje("Registro eliminado correctamente")
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("No se ha eliminado el registro")
            End If
        End If
    End Sub


#End Region

#Region "BOTONES PRECIO Y DETALLES"

    Public Sub DecimalMoneda()


    End Sub


    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        Limpiar()
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub

    ''' <summary>
    ''' Makes the programme, service and two other amount boxes editable after navigation or
    ''' loading. It does not change button state.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGCosto.Navigate

    End Sub

#End Region

#Region "FECHA INICIO Y FIN"

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only digits, Backspace, Enter and the asterisk are accepted in the date field. Any other
        ' key is zeroed and discarded below.
        Dim T_Numeros = "0123456789" & ChrW(Keys.Back) & ChrW(Keys.Enter) & Chr(42)
        If InStr(T_Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim T_Numeros = "0123456789" & ChrW(Keys.Back) & ChrW(Keys.Enter) & Chr(42)
        If InStr(T_Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "PARA EVADIR LA VERIFICACION DE DESABILITACION AL LLEGAR A LAST RECORD"

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

#End Region

End Class
End Namespace
