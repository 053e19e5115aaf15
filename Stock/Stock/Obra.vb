' Runs a Windows Forms screen for browsing and maintaining works (obras) of the current company,
' each tied to a client. A list of work keys is loaded into ds, and the navigation buttons move
' its binding position. AsignarDataBinds then fetches that work's detail into DsMover and copies
' it into the text boxes. The form switches between a browse mode and an edit mode by enabling
' opposite button sets, and Grabar picks insert or update from the save button's caption. Window
' state and the two gradient colours are read from and written back to ElriVo.xml. Option Compare
' Text makes every string comparison with = case-insensitive, including the caption and XML key
' tests.
Option Compare Text
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports BD.Login
Imports BD.Retorno
Imports BD.Funciones
Imports BD.GlobalCls
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.IO
Namespace stock
Partial Public Class Obra
    ''' <summary>
    ''' Data access for works: key list, detail rows, insert, update and delete, always scoped by
    ''' Principal.EmpCodigo.
    ''' </summary>
    Private ReadOnly sentObra As New SentClientes.Clientes
    ''' <summary>
    ''' Lookup helpers used by the Validated handlers to turn a typed number into a key or a
    ''' description.
    ''' </summary>
    Private ReadOnly sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' Reload flag: True makes the next VerificarDatos refetch ds. It starts True so the first load
    ''' happens in Obra_Load, and save, cancel, delete and search set it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list of works in table "Table" (column CODOBRA); its BindingContext position is the
    ''' current record.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Detail row for the current work (number, description, client number, key and name),
    ''' refetched on every move.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names kept only for MARCA_Closing, which writes whatever these hold into ElriVo.xml;
    ''' they are set only when a picker raises ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles BottomRightColor.ColorChanged, _
            TopLeftColor.ColorChanged
        'se dispara cuando cambia el color seleccionado del LaMarvin.Windows.Forms.ControlColorPicker
        Me.Refresh()
        ' Colours are stored by name so Configuraciones can rebuild them with Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'se dispara cuando se debe dibujar el fondo del control
        Dim br As Brush
        ' Any exception while building the brush or filling is swallowed. br stays Nothing if the
        ' constructor throws, so the Finally check avoids disposing a missing brush.
        Try
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            'dibujar el fondo
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub
    Private Sub MARCA_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A full repaint is needed because the gradient is stretched over the client rectangle, so
        ' a resize changes every pixel.
        Refresh()
    End Sub
    ''' <summary>
    ''' Applies saved preferences: window state from key "Marca" and the two gradient colours from
    ''' MARCAColor1 and MARCAColor2.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim exeName As String = asm.Location
        Dim appRootPath As String = exeName
        appRootPath = Path.GetDirectoryName(exeName)

        ' ElriVo.xml is expected beside the executing assembly. Load throws if it is missing, and
        ' entries are read from configuration/Usuario/add key/value.
        Dim infoconfiguracion As System.IO.FileInfo = New System.IO.FileInfo(appRootPath & "\ElriVo.xml")
        Dim docpreferencia As System.Xml.XmlDocument = New System.Xml.XmlDocument
        docpreferencia.Load(infoconfiguracion.FullName)

        ' Only children of configuration/Usuario are scanned, and nodes not named "add" (such as
        ' comments) are skipped. Because of Option Compare Text, "Marca" also matches the "MARCA"
        ' key written on close.
        For Each nodo As XmlNode In docpreferencia("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' A value of "1" maximizes the window; any other value, including "0", leaves it
                ' Normal.
                If nodo.Attributes.GetNamedItem("key").Value = "Marca" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MARCAColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MARCAColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and colour names back into the same file on every close.
    ''' Keys not already present under Usuario are not added.
    ''' </summary>
    Private Sub MARCA_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim exeName As String = asm.Location
        Dim appRootPath As String = exeName
        appRootPath = Path.GetDirectoryName(exeName)

        Dim infoconfiguracion As System.IO.FileInfo = New System.IO.FileInfo(appRootPath & "\ElriVo.xml")
        Dim docpreferencia As System.Xml.XmlDocument = New System.Xml.XmlDocument
        docpreferencia.Load(infoconfiguracion.FullName)

        For Each nodo As XmlNode In docpreferencia("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Maximized is stored as "1" and anything else as "0", matching the test in
                ' Configuraciones.
                If nodo.Attributes.GetNamedItem("key").Value = "MARCA" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MARCAColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MARCAColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the file in place, so a failure here (for example a read-only file) raises
        ' during closing.
        docpreferencia.Save(infoconfiguracion.FullName)
    End Sub
    ''' <summary>
    ''' Adds Esc-to-close to each direct child of elControl and restyles it by runtime type name.
    ''' Controls nested inside containers are not visited, and subclasses with other type names are
    ''' left unstyled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Color As New Funcion.Funcion
        ' Each font size is the configured size plus a quarter point, for example 8 becomes 8.25.
        Dim MiFuente1 As Single = Principal.TAMANO1 + 0.25
        Dim MiFuente2 As Single = Principal.TAMANO2 + 0.25
        Dim MiFuente3 As Single = Principal.TAMANO3 + 0.25
        Dim MiFuente4 As Single = Principal.TAMANO4 + 0.25
        For Each oControl As Control In elControl.Controls
            AddHandler oControl.KeyPress, AddressOf Salir

            'inicio cambios
            If oControl.GetType.Name = "TextBox" Or oControl.GetType.Name = "RadioButton" Or oControl.GetType.Name = "TxtConta" Or oControl.GetType.Name = "ComboBox" Then
                ' Input controls use the first size and CONCOLOR1; the Color helper splits the
                ' stored colour into red, green and blue for FromArgb.
                oControl.Font = New Drawing.Font("Microsoft Sans Serif", MiFuente1, FontStyle.Regular, _
                GraphicsUnit.Point, 0)
                oControl.ForeColor = Drawing.Color.FromArgb(Color.ColorRed(Principal.CONCOLOR1), Color.ColorGreen(Principal.CONCOLOR1), Color.ColorBlue(Principal.CONCOLOR1))
            End If
            If oControl.GetType.Name = "Label" Or oControl.GetType.Name = "GroupBox" Then
                oControl.Font = New Drawing.Font("Microsoft Sans Serif", MiFuente2, FontStyle.Regular, _
                GraphicsUnit.Point, 0)
                oControl.ForeColor = Drawing.Color.FromArgb(Color.ColorRed(Principal.CONCOLOR2), Color.ColorGreen(Principal.CONCOLOR2), Color.ColorBlue(Principal.CONCOLOR2))
            End If

            If oControl.GetType.Name = "CheckBox" Then
                oControl.Font = New Drawing.Font("Microsoft Sans Serif", MiFuente1, FontStyle.Regular, _
                GraphicsUnit.Point, 0)
                oControl.ForeColor = Drawing.Color.FromArgb(Color.ColorRed(Principal.CONCOLOR4), Color.ColorGreen(Principal.CONCOLOR4), Color.ColorBlue(Principal.CONCOLOR4))
            End If
            If oControl.GetType.Name = "Button" Then
                oControl.Font = New Drawing.Font("Microsoft Sans Serif", MiFuente3, FontStyle.Regular, GraphicsUnit.Point, 0)
                oControl.ForeColor = Drawing.Color.FromArgb(Color.ColorRed(Principal.CONCOLOR3), Color.ColorGreen(Principal.CONCOLOR3), Color.ColorBlue(Principal.CONCOLOR3))
            End If
            'fin cambios
        Next
    End Sub
    ''' <summary>
    ''' Attached to every top-level control by AsignarEventos; character code 27 (Escape) closes the
    ''' form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intcar As Short
        intcar = Asc(e.KeyChar)
        If intcar = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Browse mode: navigation, new, edit, delete, search and report are on, and save/cancel are
    ''' off. TextBox2_Validated reads cmdGrabar.Enabled to tell the two modes apart.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones, so the user must save or cancel before
    ''' moving.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdReporte.Enabled = False
    End Sub
    ''' <summary>
    ''' Shows the text in the auto-hiding popup, but a message that is "0" after trimming shows
    ''' nothing; TextBox2_Validated relies on this to pass lookup results straight through.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        'se realizo este cambio porque las funciones que se llaman no regresan cadenas validas....
        If mensaje_desplegar.Trim() <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Refetches the key list only when CargarDatos is set. The new DataSet gets a fresh binding
    ''' position of 0, so a reload always lands on the first work before any move is applied.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ' Replacing ds also abandons the old BindingContext entry, which is why callers that
            ' want another row must set Position after this call.
            ds = Me.sentObra.DsRecorrerCodigoObra(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Clears the visible fields but not the hidden key in TextBox1, so Eliminar and Cancelar can
    ''' still read it.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label4.Text = ""
    End Sub
    Public Sub Texto()
        Me.Text = "OBRA"
        Label1.Text = "Código Obra"
        Label2.Text = "Descripción"
        Label3.Text = "Cliente"
        ' TextBox1 carries the internal key CODOBRA and is never shown; the user edits the number
        ' in TextBox2.
        TextBox1.Visible = False
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
    End Sub
    ''' <summary>
    ''' Fonts are set before the data is bound, and Configuraciones throws if ElriVo.xml is missing,
    ''' which aborts the rest of the load.
    ''' </summary>
    Private Sub Obra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        Me.cmdNuevo.Focus()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Enters edit mode with empty fields; the caption stays "&amp;Grabar", so Grabar will insert.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    Public Sub Modificar()
        Try
            ' The number becomes read-only while editing because ModificarObra is keyed by
            ' TextBox1 and receives no number.
            TextBox2.ReadOnly = True
            DeshabilitarBotones()
            ' This caption is the only flag Grabar, Cancelar and the end of Grabar use to tell an
            ' update from an insert.
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Requires number, description and client in that order and focuses the first empty one. Only
    ''' after all three are present does it insert or update, then return to browse mode.
    ''' </summary>
    Public Sub Grabar()
        If TextBox2.Text.Trim() = "" Then
            Mensaje("Debe cargar un Código")
            TextBox2.Focus()
        Else
            If TextBox3.Text.Trim() = "" Then
                Mensaje("Debe cargar una descripción")
                TextBox3.Focus()
            Else
                If TextBox4.Text.Trim() = "" Then
                    Mensaje("Debe asignar Obra a un Cliente")
                    TextBox4.Focus()
                Else
                    ' The caption comparison ignores case, and both tests run: after an insert the
                    ' caption is still "&Grabar", so the update block is skipped.
                    If cmdGrabar.Text = "&Grabar" Then
                        'inserta los datos el la BD
                        'verificar insert
                        If Me.sentObra.InsertarObra(TextBox2.Text, TextBox3.Text, CLng(TextBox4.Tag), Principal.UsuCodigo, Principal.EmpCodigo) Then
                            Mensaje("Registro guardado correctamente")
                        Else
                            Mensaje("El registro no se ha guardado")
                            Limpiar()
                        End If
                    End If

                    If cmdGrabar.Text = "&Grabar Mod." Then
                        'modifica el registro seleccionado con los datos cargados por pantalla
                        If Me.sentObra.ModificarObra(Val(TextBox1.Text), TextBox3.Text, CLng(TextBox4.Tag), Principal.UsuCodigo, Principal.EmpCodigo) Then
                            Mensaje("Registro Modificado")
                        Else
                            Mensaje("Registro No se Modifico")
                        End If
                    End If
                    TextBox2.ReadOnly = False
                    HabilitarBotones()
                    Me.cmdNuevo.Focus()
                    ' Forces the next VerificarDatos to reload, so navigation sees the new or
                    ' changed row.
                    CargarDatos = True
                    If cmdGrabar.Text = "&Grabar Mod." Then
                        cmdGrabar.Text = "&Grabar"
                    Else
                        'limpiar datos
                        Limpiar()
                        VerificarDatos()
                        ' After an insert the reloaded list is moved to its last row and shown,
                        ' which presumes the new work sorts last. This runs even when the insert
                        ' failed.
                        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
                        AsignarDataBinds(ds)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving. After an edit it reloads the detail for the hidden key to
    ''' undo screen changes; after a new entry it reloads the list and shows its first work.
    ''' </summary>
    Public Sub Cancelar()
        TextBox2.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Val then CLng turns an empty key into 0.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Text)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Public Sub Eliminar()
        ' Works only when a record is loaded (hidden key not 0) and asks for confirmation through
        ' frmMensaje.
        If Val(TextBox1.Text) <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Esta seguro de eliminar la Obra " & TextBox3.Text & "?"
            frm.ShowDialog()
            If frm.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                'eliminar
                If Me.sentObra.EliminarObra(TextBox1.Text) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
    End Sub
    Public Sub Primero()
        VerificarDatos()
        'posicionarse en el primer registro de la bd
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        'posicionarse en el registro anterior de la bd
        With Me.BindingContext(ds, "Table")
            ' The binding manager keeps the position within the list, so at the first row this
            ' stays at 0 instead of failing.
            .Position -= 1
        End With
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        'posicionarse en el registro siguiente de la bd
        With Me.BindingContext(ds, "Table")
            ' At the last row the position likewise stays on the last row.
            .Position += 1
        End With
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        'posicionarse en el ultimo registro de la bd
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' Opens the shared search over works joined to their clients, restricted to the current
    ''' company. The trailing "--" turns anything the search appends after the condition on that
    ''' line into a SQL comment.
    ''' </summary>
    Public Sub Buscar()
        'buscador
        Buscar_Tabla("OBRA O INNER JOIN CLIENTES C ON C.CODCLIENTE = O.CODCLIENTE ", " RTRIM(O.DESOBRA) ", " O.CODOBRA", " O.NUMOBRA", " Obra ", "O.CODEMPRESA = " & Principal.EmpCodigo & " ORDER BY NUMCODIGO -- ", "", "", "(RTRIM(C.APELLIDO)+' '+RTRIM(C.NOMBRE))", "Cliente", "", "", "", "", "", "", "", "")
        ' A zero key means nothing was chosen. Otherwise the chosen work is shown, and the list is
        ' flagged for reload so the next move starts again from row 0.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the work at the current position of ds. Only the key is taken from ds; the visible
    ''' fields come from a fresh detail query.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As System.Data.DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label4.DataBindings.Clear()
        ' Adding a binding fills the property from the current row at once, so TextBox1 holds the
        ' current key before the detail query below reads it.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODOBRA"))
        DsMover.Dispose()
        DsMover.Clear()
        ' The key set just above drives the detail query; with no rows, Val("") gives 0.
        DsMover = Me.sentObra.DsRecorrerDescripcionObra(Val(TextBox1.Text), Principal.EmpCodigo)
        ' The bindings only copy values; all are cleared at the end so the boxes keep a snapshot
        ' and typing never writes back into either DataSet.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMOBRA"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESOBRA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMCLIENTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODCLIENTE"))
        Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.CLIENTE"))
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label4.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Same snapshot copy as AsignarDataBinds but from an explicit key, leaving TextBox1 and the
    ''' list position untouched; used after search, code validation and cancel.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = Me.sentObra.DsRecorrerDescripcionObra(parametro_busqueda, Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMOBRA"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESOBRA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMCLIENTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODCLIENTE"))
        Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.CLIENTE"))
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label4.DataBindings.Clear()
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intcar As Short
        Dim strPermitidos As Object
        intcar = Asc(e.KeyChar)
        ' Allowed characters are letters (including ñ and accented vowels), digits, / & # @,
        ' space, Backspace (8) and Enter (13).
        strPermitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "
        ' Any other character sets intcar to 0, and the check at the end marks the key handled so
        ' it never reaches the box.
        If InStr(strPermitidos, Chr(intcar), CompareMethod.Text) = 0 Then
            intcar = 0
        Else
            ' Enter moves on to the description only when a number was typed; it is not suppressed
            ' itself.
            If intcar = 13 Then 'Tecla Enter 
                If TextBox2.Text = "" Then
                    Mensaje("Debe Insertar Codigo de Obra")
                    TextBox2.Focus()
                Else
                    TextBox3.Focus()
                End If
            End If
        End If
        If intcar = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intcar As Short
        Dim strPermitidos As Object
        intcar = Asc(e.KeyChar)
        strPermitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "
        If InStr(strPermitidos, Chr(intcar), CompareMethod.Text) = 0 Then
            intcar = 0
        Else
            If intcar = 13 Then 'Tecla Enter 
                If TextBox3.Text = "" Then
                    Mensaje("Debe Insertar Descripcion de Obra")
                    TextBox3.Focus()
                Else
                    TextBox4.Focus()
                End If
            End If
        End If
        If intcar = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            ' Up and Down cycle focus through the three fields: number, description, client, then
            ' back to number.
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim intcar As Short
        Dim strPermitidos As Object
        intcar = Asc(e.KeyChar)
        strPermitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "
        ' Here the allowed set is Principal.StringCadena, so the "*" lookup below only runs if
        ' that set contains "*".
        If InStr(Principal.StringCadena, Chr(intcar), CompareMethod.Text) = 0 Then
            intcar = 0
        Else
            If intcar = 13 Then 'Tecla Enter 
                If TextBox4.Text = "" Then
                    Mensaje("Debe ingresar un cliente")
                    Label4.Text = ""
                    TextBox4.Focus()
                Else
                    cmdGrabar.Focus()
                End If
            End If
            ' Code 42 ("*") opens the client search instead of being typed and is always
            ' swallowed.
            If intcar = 42 Then
                e.Handled = True
                'buscador
                Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' The search reports its choice through shared fields; a zero key leaves the
                ' client fields as they were.
                If Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                intcar = 0
            End If

        End If
        If intcar = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' With save enabled the form is in edit mode, and the shared validator handles the code,
        ' with "0" producing no popup. In browse mode a typed number is used to jump to that work.
        If cmdGrabar.Enabled = True Then
            Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox3, "CODOBRA", "OBRA", "NUMOBRA", Principal.EmpCodigo))
        Else
            If TextBox2.Text.Trim.Length > 0 Then
                ' Returns the CODOBRA key for the typed NUMOBRA in this company, or 0 when none
                ' exists.
                TextBox1.Text = sentFuncion.Validar_Tabla("CODOBRA", "OBRA", "NUMOBRA", TextBox2.Text, Principal.EmpCodigo, True)
                ' The string key is compared numerically; a nonzero key loads that work's detail,
                ' and 0 re-selects the typed text so it can be corrected.
                If TextBox1.Text <> 0 Then
                    AsignarDataBindsBuscar(CLng(TextBox1.Text))
                Else
                    Mensaje("Codigo de Obra no existe...")
                    TextBox2.Focus()
                    TextBox2.SelectionStart = 0
                    TextBox2.SelectionLength = TextBox2.Text.Trim.Length
                End If
            End If
        End If
    End Sub


    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformePlanModelo()
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' An empty client field is not checked here; Grabar reports it on save.
        If TextBox4.Text.Trim.Length > 0 Then
            ' The Tag receives the client key for the typed number, and the label receives the
            ' trimmed "surname name"; a key of 0 means no such client.
            TextBox4.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, Principal.EmpCodigo, True)
            Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, Principal.EmpCodigo, True)
            If Not TextBox4.Tag = 0 Then
                Me.cmdGrabar.Focus()
            Else
                Mensaje("Codigo de Cliente no existe...")
                TextBox4.Focus()
                TextBox4.SelectionStart = 0
                TextBox4.SelectionLength = TextBox4.Text.Trim.Length
            End If
        End If

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>The list of the works, by number, in the report viewer.</summary>
    Public Sub InformePlanModelo()
        ' Builds the works listing from informe.infObra with the given title and hands the result
        ' to VerListado for display.
        VerListado(informe.infObra(1, "Listado de Obras"))
    End Sub
End Class
End Namespace
