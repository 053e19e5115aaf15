' Maintains room records in a Windows form: it browses the rooms of the current company, and
' creates, edits and deletes them through a SentHabitacion.Habitacion object. VerificarDatos loads
' the list of room keys into dtCodigo whenever CargarDatos is set. The navigation methods move the
' form's binding position over that list. AsignarDataBinds copies the current room's details from
' dtDescripcion into the controls and then removes the bindings, so the controls hold a detached
' snapshot. Nuevo and Modificar switch to edit mode; the caption of cmdGrabar then tells Grabar
' whether to insert or update, and cmdGrabar.Enabled tells the Validated handlers whether to
' resolve typed codes. Window state and two color names are read from ElriVo.xml on load and
' written back on closing.
Imports System.Data
Imports System
Imports System.ComponentModel
Imports WinPopup
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports SentHabitacion

Namespace Stock
Partial Public Class Habitacion

    ''' <summary>
    ''' Data-access object for rooms; every load, insert, update and delete on this form goes
    ''' through it.
    ''' </summary>
    Private SentHabitacion As New SentHabitacion.Habitacion
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads dtCodigo from the database. It starts True
    ''' so the load fills the list, and Grabar, Cancelar and Eliminar set it again to force a
    ''' reload.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' One row per room of the company, with at least a CODHABITACION column; the form's
    ''' CurrencyManager for this table holds the current browse position.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Details of the room currently shown, fetched again by AsignarDataBinds and
    ''' AsignarDataBindsBuscar.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infCobrador: 0 by default, 1 after choosing 2 in
    ''' cmdReporte_MouseDown.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Color name read from ElriVo.xml for TopLeftColor and written back by _Closing; Color2 does
    ''' the same for BottomRightColor.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String


    ''' <summary>
    ''' Refresh invalidates the form and its children and repaints at once, so each resize step
    ''' redraws the whole surface.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. It looks at "add" entries under
    ''' configuration/Usuario whose key is the form Name (value "1" means maximized) or Name plus
    ''' Color1/Color2. A missing file, a missing Usuario element or an "add" entry without a key
    ''' attribute makes this throw.
    ''' </summary>
    Private Sub Configuraciones()
        'Carga las configuraciones del Usuario
        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly
        Dim RutaDelEnsamble As String = _Assembly.Location
        Dim RutaConArchivoDeConfiguracion As String = RutaDelEnsamble 'Leo el ensamble completo
        RutaConArchivoDeConfiguracion = Path.GetDirectoryName(RutaDelEnsamble) 'Obtengo sólo el directorio

        ' The file is looked up next to the executing assembly, not in the working directory, so
        ' it must sit beside the binary.
        Dim Archivo As New FileInfo(RutaConArchivoDeConfiguracion & "\ElriVo.xml")

        Dim documentoXml As New XmlDocument
        documentoXml.Load(Archivo.FullName)

        For Each NodoAMostrar As XmlNode In documentoXml("configuration")("Usuario")
            If NodoAMostrar.Name = "add" Then
                ' Each entry is tested against all three keys independently, so one loop handles
                ' the window state and both colors; for the window key any value other than "1",
                ' such as "0", gives Normal.
                If NodoAMostrar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If NodoAMostrar.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If NodoAMostrar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    Color1 = NodoAMostrar.Attributes.GetNamedItem("value").Value.ToString()
                    ' Color.FromName takes a color name such as "Blue"; the same string is kept in
                    ' Color1 so _Closing can write it back.
                    Me.TopLeftColor.Color = Color.FromName(Color1)
                End If
                If NodoAMostrar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    Color2 = NodoAMostrar.Attributes.GetNamedItem("value").Value.ToString()
                    Me.BottomRightColor.Color = Color.FromName(Color2)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the same file, rewrites only the add entries that
    ''' already exist for this form's three keys, and saves. Keys missing from the file are never
    ''' created. Runs on every close, including Escape through Salir.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Guarda las configuraciones del Usuario

        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly
        Dim RutaDelEnsamble As String = _Assembly.Location
        Dim RutaConArchivoDeConfiguracion As String = RutaDelEnsamble
        RutaConArchivoDeConfiguracion = Path.GetDirectoryName(RutaDelEnsamble)

        Dim Archivo As New FileInfo(RutaConArchivoDeConfiguracion & "\ElriVo.xml")
        Dim documentoXml As New XmlDocument
        documentoXml.Load(Archivo.FullName)

        For Each NodoAMostrar As XmlNode In documentoXml("configuration")("Usuario")
            If NodoAMostrar.Name = "add" Then
                If NodoAMostrar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Maximized is stored as "1" and any other state, Minimized included, as "0",
                    ' which Configuraciones restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodoAMostrar.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoAMostrar.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NodoAMostrar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    NodoAMostrar.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodoAMostrar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    NodoAMostrar.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save overwrites ElriVo.xml in place; an error while loading or saving is not caught here
        ' and leaves the Closing handler.
        documentoXml.Save(Archivo.FullName)
    End Sub

    ''' <summary>
    ''' Wired in Texto with AddHandler. KeyAscii 27 is the Escape character; it closes the form and
    ''' so triggers _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, new, modify, delete and report are on, while save and
    ''' cancel are off. cmdGrabar.Enabled = False here also stops the Validated handlers from
    ''' looking up codes while browsing.
    ''' </summary>
    Private Sub HabilitarBotones()

        'Si los datos han sido grabados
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
        Me.cmdReporte.Enabled = True
    End Sub


    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones; while cmdGrabar is enabled, the Validated
    ''' handlers turn typed codes into Tags and labels.
    ''' </summary>
    Private Sub DeshabilitarBotones()

        'Si se cargaron los datos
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
        Me.cmdReporte.Enabled = False
    End Sub


    ''' <summary>
    ''' Reloads only when CargarDatos is set, then shows the row at the current position of the new
    ''' table's CurrencyManager, which starts at the first row. Requires dtCodigo and dtDescripcion
    ''' to exist, which Texto ensures.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' Clears the old table's rows before the reference is replaced by the newly returned
            ' table.
            dtCodigo.Rows.Clear()
            dtCodigo = SentHabitacion.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub


    ''' <summary>
    ''' Tags hold the database keys that Grabar and Eliminar send, so they go back to 0 here.
    ''' Eliminar does nothing while TextBox1.Tag is 0, and Grabar sends 0 when no product was
    ''' chosen.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox3.Tag = 0

        TextBox4.Text = ""
        TextBox4.Tag = 0
        TextBox5.Text = ""
        TextBox5.Tag = 0


        Label4.Text = ""
        Label5.Text = ""
        Label7.Text = ""

        ' New rooms default to active, which Grabar sends as 1.
        CheckBox1.Checked = True
    End Sub


    ' Define CAPTIONS (textos de los menús y otros componentes)

    Private Sub Texto()
        ' Empty placeholder tables let the first VerificarDatos and AsignarDataBinds call
        ' Rows.Clear, so Texto must run before them.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Tipo de Habitación"
        Label6.Text = "Pertenece a Sucursal"
        Label8.Text = "Producto Habitación"

        cmdGrabar.Text = "&Grabar"
        CheckBox1.Text = "Activa"

        'ToolTips

        Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")


        'Asigna un evento Keypress al formulario. Este evento hace que al apretar
        'Escape el formulario se cierre.

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub


    ''' <summary>
    ''' Order matters: Texto creates the tables that VerificarDatos clears, Configuraciones may then
    ''' override the window state, and HabilitarBotones sets browse mode before the first room is
    ''' shown.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Limpiar()

        'Llama a sub que tiene el código de asignación de_
        'eventos (en Module) para los textbox.

        Call AsignarEventos(Me)

        'Carga los textos del Formulario

        Texto()
        Configuraciones()
        HabilitarBotones()
        ' With CargarDatos still True from its initializer, this loads the room list and shows the
        ' first room.
        VerificarDatos()
    End Sub


    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub


    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub


    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub


    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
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


    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infCobrador()
    End Sub


    ''' <summary>
    ''' The caption stays "&amp;Grabar" and TextBox1 stays editable, so the next Grabar inserts a
    ''' new room with the number typed in TextBox1.
    ''' </summary>
    Private Sub Nuevo()

        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()

    End Sub


    ''' <summary>
    ''' The room number becomes read-only and the caption changes to "&amp;Grabar Mod.", which is
    ''' how Grabar and Cancelar know an update is in progress; TextBox1.Tag still holds the key of
    ''' the room shown.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub


    ''' <summary>
    ''' Checks the four required fields in order, stops at the first blank one and focuses it. If
    ''' all are filled, it inserts or updates according to the cmdGrabar caption and returns to
    ''' browse mode. A failed save exits early and leaves edit mode and the typed values in place,
    ''' so the user can retry.
    ''' </summary>
    Private Sub Grabar()

        Dim Codigo As Long
        Dim CodEstadoHab As Long

        If TextBox1.Text.Trim = "" Then

            Mensaje("Ingrese un código")
            TextBox1.Focus()

        ElseIf TextBox2.Text.Trim = "" Then

            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()

        ElseIf TextBox3.Text.Trim = "" Then

            Mensaje("Ingrese un tipo de habitación")
            TextBox3.Focus()
        ElseIf TextBox4.Text.Trim = "" Then

            Mensaje("Ingrese una Sucursal")
            TextBox4.Focus()
        Else

            ' The checkbox becomes the active flag sent to the database: checked gives 1,
            ' unchecked gives 0.
            If CheckBox1.Checked = True Then
                Codigo = 1
            Else
                Codigo = 0
            End If

            ' Looks up the key of the room state whose code is 'LIB'; only the insert call uses
            ' it, so new rooms start in that state.
            CodEstadoHab = CLng(funcion.ExecuteScalar("SELECT CODESTADOHABITACION FROM ESTADOHABITACION WHERE NUMESTADOHABITACION = 'LIB'"))

            ' The caption is the mode flag: "&Grabar" means insert, and "&Grabar Mod." (set by
            ' Modificar) means update.
            If cmdGrabar.Text = "&Grabar" Then

                ' The insert sends the typed room number and description, the keys held in the
                ' Tags of TextBox3, TextBox4 and TextBox5, and the user, company and branch from
                ' Principal.
                If SentHabitacion.Insertar(TextBox1.Text, TextBox2.Text, Val(TextBox3.Tag), Principal.UsuCodigo, Principal.EmpCodigo, Codigo, CodEstadoHab, Principal.SucCodigo, CLng(TextBox4.Tag), CLng(TextBox5.Tag)) = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado") 'por algún error
                    Exit Sub 'Que no limpie
                End If

            Else 'Grabar Modif.

                ' The update identifies the room by TextBox1.Tag, the key loaded when the room was
                ' displayed, not by the typed number.
                If SentHabitacion.Modificar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, CLng(Val(TextBox3.Tag)), Principal.SucCodigo, Codigo, Principal.UsuCodigo, Principal.EmpCodigo, CLng(TextBox5.Tag)) = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub 'Que no limpie
                End If

            End If 'Grabar

            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()

            ' After an update only the caption is restored; the list is not reloaded, so the
            ' screen keeps the saved values and the browse position does not change.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                ' Set so the VerificarDatos call below reloads the list, including the new room.
                CargarDatos = True
                Limpiar()
                VerificarDatos()
                ' Moves to the last row of the reloaded list and displays that room.
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If

        End If

    End Sub


    ''' <summary>
    ''' Leaves edit mode without saving. After a cancelled modification nothing is reloaded, so the
    ''' edited text stays on screen until the next navigation. After a cancelled new record the list
    ''' is reloaded and the first room is shown.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            CargarDatos = True
            Limpiar()
            VerificarDatos()
        End If

    End Sub



    Private Sub Eliminar()

        ' Val gives 0 for a Tag of 0 or an empty Tag, meaning no room is displayed; then nothing
        ' is deleted and no prompt appears.
        If Not Val(TextBox1.Tag) = 0 Then
            If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Eliminar") = MsgBoxResult.Yes Then

                ' Deletion is by key; the number and description go along with the user and
                ' company.
                If SentHabitacion.Eliminar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    ' The reload creates a new CurrencyManager, so the first remaining room is
                    ' shown after a delete.
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If

            End If
        End If

        cmdNuevo.Focus()

    End Sub


    ''' <summary>
    ''' Each navigation method first reloads the list if CargarDatos asks for it, then moves the
    ''' shared form-level position and refreshes the controls from that row.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager keeps Position within the list, so Anterior on the first row and
        ' Siguiente on the last leave it where it is.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        ' Count - 1 selects the last row; for example, with 12 rooms Position becomes 11.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()

        ' Opens the shared search dialog over HABITACION; the chosen key comes back in
        ' Campo_clave_tablas, and 0 means nothing was picked.
        Buscar_Tabla("HABITACION H", "H.DESHABITACION", "H.CODHABITACION", "H.NUMHABITACION", "Buscar Habitación")

        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            ' Shows the found room without moving the dtCodigo position, so Anterior and Siguiente
            ' continue from the room shown before the search.
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
        End If
    End Sub


    ''' <summary>
    ''' Removes every binding this form adds; the values already pushed into the controls remain,
    ''' which is how AsignarDataBinds leaves a detached copy.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label4.DataBindings.Clear()
        Label7.DataBindings.Clear()

    End Sub


    ''' <summary>
    ''' Binds TextBox1.Tag to the current dtCodigo row so it receives that row's CODHABITACION,
    ''' fetches that room's details by this key, binds each control to its column, then strips all
    ''' bindings. Later edits are never written back to either table, and Grabar reads the controls
    ''' directly.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()

        ' TextBox1 uses the form's BindingContext, so this binding follows the position set by the
        ' navigation methods.
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODHABITACION"))
        dtDescripcion.Rows.Clear()
        ' Reads the key just placed in TextBox1.Tag; Val turns a missing or empty Tag into 0.
        dtDescripcion = SentHabitacion.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)))

        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMHABITACION"))

        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESHABITACION"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTIPOHABITACION"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOHABITACION"))
        Me.Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOHABITACION"))
        ' ACTIVO drives the Checked state, which Grabar later turns back into 1 or 0.
        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTIVO"))
        Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSALFRIGOBAR"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        Me.TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Me.Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        ' The bindings are dropped right after their values have been pushed into the controls.
        LimpiarDatabinds()
    End Sub


    ''' <summary>
    ''' Same column mapping as AsignarDataBinds, but for an explicit room key from Buscar and with
    ''' no binding to dtCodigo, so the caller must set TextBox1.Tag itself.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)

        LimpiarDatabinds()
        dtDescripcion.Clear()

        dtDescripcion = SentHabitacion.DsRecorrerDescripcion(parametro)

        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMHABITACION"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESHABITACION"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTIPOHABITACION"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOHABITACION"))
        Me.Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOHABITACION"))
        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTIVO"))
        Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSALFRIGOBAR"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        Me.TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Me.Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Characters absent from StringCadena are swallowed; Enter moves on to TextBox2 only if
    ''' StringCadena contains carriage return, character 13.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' InStr returns 0 when the character is not found, and KeyAscii 0 then serves as the
        ' reject marker below.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
            ' 42 is the asterisk. Instead of being typed, it opens the room-type search and fills
            ' the key, number and description from the chosen record. Setting KeyAscii to 0 keeps
            ' the asterisk out of the text whether or not a type was picked.
            If KeyAscii = 42 Then

                Buscar_Tabla("TIPOHABITACION", "DESTIPOHABITACION", "CODTIPOHABITACION", "NUMTIPOHABITACION", "Buscar Tipo Habitación")

                If Not Campo_clave_tablas = 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOHABITACION", "TIPOHABITACION", "CODTIPOHABITACION", Campo_clave_tablas, EmpCodigo)
                    Label4.Text = funcion.Descripcion_Tabla("DESTIPOHABITACION", "TIPOHABITACION", "CODTIPOHABITACION", Campo_clave_tablas, EmpCodigo)

                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up and Down cycle focus through TextBox1, TextBox2 and TextBox3 as a ring: Up from TextBox1
    ''' wraps to TextBox3, and Down from TextBox3 wraps to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Passes the save button, both text boxes and the room table's columns to
        ' funcion.crear_validated_codigo and shows the text it returns through Mensaje.
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, TextBox1, TextBox2, "CODHABITACION", "HABITACION", "NUMHABITACION", EmpCodigo))
    End Sub


    ''' <summary>
    ''' Acts only in edit mode. An empty entry clears the key; otherwise the typed type number must
    ''' exist for the company, and its key and description are copied into the Tag and Label4. An
    ''' unknown number shows a message, empties the box and returns focus to it.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled Then
            If TextBox3.Text = "" Then
                TextBox3.Tag = 0
            Else
                Dim codigo As Long
                codigo = funcion.Validar_Tabla("CODTIPOHABITACION", "TIPOHABITACION", "NUMTIPOHABITACION", TextBox3.Text, EmpCodigo)
                If Not codigo = 0 Then
                    TextBox3.Tag = funcion.Descripcion_Tabla("CODTIPOHABITACION", "TIPOHABITACION", "NUMTIPOHABITACION", TextBox3.Text, EmpCodigo)
                    Label4.Text = funcion.Descripcion_Tabla("DESTIPOHABITACION", "TIPOHABITACION", "NUMTIPOHABITACION", TextBox3.Text, EmpCodigo)
                Else
                    Mensaje("Código no existe")
                    TextBox3.Text = ""
                    TextBox3.Tag = 0
                    TextBox3.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the room report in a new maximized viewer window, ordered according to tipo.
    ''' </summary>
    Private Sub infCobrador()
        ver = New VerInformes
        reporte = New Reportes.infCobrador

        ' tipo only ever holds 0 or 1 here, so CByte stays in range.
        reporte.SetDataSource(informe.infCobrador(CByte(tipo)))

        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()

    End Sub

    ''' <summary>
    ''' A right click asks for the report order: entering 2 sets tipo to 1, and entering 1 sets it
    ''' to 0. Other mouse buttons change nothing.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            Dim opcion As String
            opcion = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            Select Case opcion
                Case 2
                    tipo = 1
                Case Else
                    tipo = 0
            End Select
        End If
    End Sub


    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub Label4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub cmdNuevo_Click_1(sender As Object, e As EventArgs) Handles cmdNuevo.Click

    End Sub

    ''' <summary>
    ''' Same lookup pattern as TextBox3_Validated, applied to branch numbers in SUCURSAL; the key
    ''' left in TextBox4.Tag is what Grabar sends on insert.
    ''' </summary>
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text = "" Then
                TextBox4.Tag = 0
            Else
                Dim codigo As Long
                codigo = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox4.Text, EmpCodigo)
                If Not codigo = 0 Then
                    TextBox4.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox4.Text, EmpCodigo)
                    Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox4.Text, EmpCodigo)
                Else
                    Mensaje("Código no existe")
                    TextBox4.Text = ""
                    TextBox4.Tag = 0
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Same filter as the other boxes: Enter moves to TextBox5, and the asterisk opens the branch
    ''' search instead of being typed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
            If KeyAscii = 42 Then

                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar  Sucursal")

                If Not Campo_clave_tablas = 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                    Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed bar code against PRODUCTOS into the product key and description; an empty
    ''' box means no product and sets the key to 0.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                TextBox5.Tag = 0
            Else
                Dim codigo As Long
                codigo = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox5.Text, EmpCodigo)
                If Not codigo = 0 Then
                    TextBox5.Tag = funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox5.Text, EmpCodigo)
                    Label7.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox5.Text, EmpCodigo)
                Else
                    Mensaje("Código no existe")
                    TextBox5.Text = ""
                    TextBox5.Tag = 0
                    TextBox5.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the save button, and the asterisk opens the product search, filling the
    ''' bar code and description from the chosen product key.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdGrabar.Focus()
            If KeyAscii = 42 Then

                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar  Productos")

                If Not Campo_clave_tablas = 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                    Label7.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)

                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
End Namespace
