' Maintains the current company's cash-box records, each linked to a branch, a ledger account and
' a collector: the user can browse, create, edit and delete them. On load it styles the controls,
' reads the saved window state and colours from ElriVo.xml, and fills ds with the list of box
' numbers. Navigation moves the BindingContext position over ds, and AsignarDataBinds then loads
' that box's details into DsMover and copies them into the fields. The CargarDatos flag makes
' VerificarDatos requery ds after a save, cancel or delete. The Grabar button's caption doubles as
' the mode flag: "&Grabar" means insert and "&Grabar Mod." means update, so Modificar, Grabar and
' Cancelar must keep it in step.
Namespace Stock
Partial Public Class Caja
    ''' <summary>
    ''' Data layer for the cash-box table; every call made from this form passes EmpCodigo so it
    ''' works within the current company.
    ''' </summary>
    Private sentenciaCaja As New SentCaja.Caja
    Private sentFuncion As New Funcion.Funcion
    Private ann As New Funcion.Sistema
    ''' <summary>
    ''' True marks ds as stale so the next VerificarDatos requeries it; it starts True so the first
    ''' load fills the list.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' List of boxes in the table named "Table"; only its NUMCAJA column is bound, and the
    ''' BindingContext position over it is the current record.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Detail row of the box currently shown, replaced on each move; controls are bound to it only
    ''' long enough to copy its values.
    ''' </summary>
    Private DsMover As New DataSet
    ''' <summary>
    ''' Written back to the CajaColor1 and CajaColor2 entries when the form closes.
    ''' </summary>
    Dim Color1 As String 'colores
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints the whole form on every resize so anything drawn from its size is redrawn.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the window state and colours from ElriVo.xml beside the executable. The file, its
    ''' configuration/Usuario element, and a key and value on every add entry must all exist, or
    ''' this throws during Load.
    ''' </summary>
    Sub Configuraciones()
        Dim Directorio As String
        Dim DirectorioBin As System.Reflection.Assembly
        ' Resolves the folder of the running assembly so the settings file is found beside the
        ' program rather than in the working directory.
        DirectorioBin = Reflection.Assembly.GetExecutingAssembly
        Directorio = DirectorioBin.Location
        Directorio = System.IO.Path.GetDirectoryName(Directorio)
        Dim file As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities the file may
        ' reference.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(file.FullName)
        Dim nodo As Xml.XmlNode
        ' Only the first Usuario element under configuration is read; children that are not "add"
        ' elements, such as comments, are skipped by the name check.
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Caja" Then
                    ' "1" maximizes the window, and any other value restores the normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CajaColor1" Then
                    ' Color.FromName takes a known colour name; an unknown name gives an unknown
                    ' colour with zero ARGB instead of throwing.
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CajaColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reopens the same file, writes the window state and the Color1
    ''' and Color2 values into the matching entries, and saves the whole document back in place, so
    ''' the file must be writable.
    ''' </summary>
    Private Sub Caja_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Directorio As String
        Dim DirectorioBin As System.Reflection.Assembly
        DirectorioBin = Reflection.Assembly.GetExecutingAssembly
        Directorio = DirectorioBin.Location
        Directorio = System.IO.Path.GetDirectoryName(Directorio)
        Dim file As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(file.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Caja" Then
                    ' Only Maximized is stored as 1; a minimized window is saved as 0 and reopens
                    ' in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CajaColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CajaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(file.FullName)
    End Sub

    Private Sub Caja_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Releases the form's resources as soon as it has closed, so the instance cannot be shown
        ' again.
        Me.Dispose(True)
    End Sub


    ''' <summary>
    ''' Walks only the direct children of elControl, with no recursion, so controls nested inside a
    ''' GroupBox are neither styled nor hooked. It matches the exact runtime type name, which means
    ''' subclasses with other names are skipped. Font sizes are the shared TAMANO values plus a
    ''' quarter point, and each colour is split into red, green and blue by the Funcion helpers.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim miFunciones As New Funcion.Funcion
        Dim Fuente1 As Single = TAMANO1 + 0.25
        Dim Fuente2 As Single = TAMANO2 + 0.25
        Dim Fuente3 As Single = TAMANO3 + 0.25
        Dim Fuente4 As Single = TAMANO4 + 0.25
        For Each ct As Control In elControl.Controls
            'ESCAPE
            AddHandler ct.KeyPress, AddressOf Salir
            If ct.GetType.Name = "TextBox" Or ct.GetType.Name = "RadioButton" Or ct.GetType.Name = "TxtConta" Or ct.GetType.Name = "ComboBox" Then
                ct.Font = New Font("Microsoft Sans Serif", Fuente1, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(CType(miFunciones.ColorRed(CONCOLOR1), Byte), CType(miFunciones.ColorGreen(CONCOLOR1), Byte), CType(miFunciones.ColorBlue(CONCOLOR1), Byte))
            End If
            If ct.GetType.Name = "Label" Or ct.GetType.Name = "GroupBox" Then
                ct.Font = New Font("Microsoft Sans Serif", Fuente2, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(CType(miFunciones.ColorRed(CONCOLOR2), Byte), CType(miFunciones.ColorGreen(CONCOLOR2), Byte), CType(miFunciones.ColorBlue(CONCOLOR2), Byte))
            End If
            ' CheckBoxes use the same size as text boxes but a colour of their own, CONCOLOR4.
            If ct.GetType.Name = "CheckBox" Then
                ct.Font = New Font("Microsoft Sans Serif", Fuente1, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(CType(miFunciones.ColorRed(CONCOLOR4), Byte), CType(miFunciones.ColorGreen(CONCOLOR4), Byte), CType(miFunciones.ColorBlue(CONCOLOR4), Byte))
            End If
            If ct.GetType.Name = "Button" Then
                ct.Font = New Font("Microsoft Sans Serif", Fuente3, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(CType(miFunciones.ColorRed(CONCOLOR3), Byte), CType(miFunciones.ColorGreen(CONCOLOR3), Byte), CType(miFunciones.ColorBlue(CONCOLOR3), Byte))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character.
        If KeyAscii = 27 Then 'cerrar formulario
            Me.Close()
        End If
    End Sub

    'Habilita los botones
    Public Sub HabilitarBotones()
        ' Browse mode: record and navigation buttons are on and Grabar and Cancelar are off. Other
        ' handlers test cmdGrabar.Enabled to tell edit mode from browse mode.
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

    'Deshabilita los botones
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
    ''' Navigation calls this first, so after a save, cancel or delete the list is fetched once and
    ''' later moves reuse it. The new list is bound at once, so TextBox4 and the fields show its
    ''' current row.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentenciaCaja.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If

    End Sub
    'Limpia todos los text box
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TxtConta2.Text = ""
        ' A Tag of 0 means no account has been chosen; lookups and validation set the real code
        ' here.
        TxtConta2.Tag = 0
        TxtConta2.Reset = True
        Label4.Text = ""
        Label7.Text = ""
        ' With TextBox4 blank, Eliminar does nothing until a record is loaded again.
        Label6.Text = ""
    End Sub
    Public Sub texto()
        'carga los label
        Label1.Text = "Número"
        Label2.Text = "Sucursal"
        Label3.Text = "PlanCuenta"
        Label5.Text = "Cobrador"
        ' TextBox4 is the hidden field that carries the NUMCAJA key of the shown record for
        ' updates, deletes and reloads.
        TextBox4.Visible = False
        ' Grabar compares against this exact caption to choose insert mode.
        cmdGrabar.Text = "&Grabar"

        'Define la informacion del tooltip de los botones
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")
    End Sub

    ''' <summary>
    ''' The order matters: controls are styled and labelled before the settings are read, and the
    ''' list is loaded last. If ElriVo.xml cannot be read, Configuraciones throws and the remaining
    ''' steps here do not run.
    ''' </summary>
    Private Sub Caja_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub
    'Boton Agregar
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    'Boton Modificar
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    'Boton Grabar
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    'Boton Cancelar
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    'Boton Eliminar
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    'Boton Primero
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    'Boton Anterior
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    'Boton Siguiente
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    'Boton Ultimo
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    'Boton Buscar
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeCaja()
    End Sub

    ''' <summary>
    ''' Enters insert mode. The Grabar caption keeps its "&amp;Grabar" value, so the next save
    ''' inserts.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        End Try
    End Sub
    ''' <summary>
    ''' Requires a loaded record, which it checks through the box number. The number is locked
    ''' because the update identifies the row by the key in TextBox4, and the changed caption makes
    ''' Grabar update and Cancelar reload.
    ''' </summary>
    Public Sub Modificar()
        If TextBox1.Text.Trim = "" Then
            Exit Sub
        End If
        Try
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Checks the number, branch and collector in that order. The first blank field gets focus and
    ''' the method returns while still in edit mode.
    ''' </summary>
    Public Sub Grabar()

        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar una Sucursal")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("Debes cargar un Cobrador")
            TextBox5.Focus()
            Exit Sub
        End If
        ' An insert sends the typed box number plus the Tag codes (not the displayed numbers) of
        ' the branch, account and collector. An update identifies the row by TextBox4's NUMCAJA
        ' instead.
        If cmdGrabar.Text = "&Grabar" Then
            If sentenciaCaja.Insertar(Me.TextBox1.Text, Me.TextBox2.Tag, TxtConta2.Tag, Me.TextBox5.Tag, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' After a failed insert the fields are cleared, but the flow below still returns
                ' to browse mode.
                Limpiar()
            End If
        Else
            If sentenciaCaja.Modificar(TextBox4.Text, Me.TextBox2.Tag, TxtConta2.Tag, Me.TextBox5.Tag, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Both outcomes return to browse mode and mark ds stale so the new or changed data is
        ' requeried.
        CargarDatos = True
        ' After an update the edited values stay on screen and only the caption is reset. After an
        ' insert the list is reloaded and moved to its last row, which is then shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving. After an edit it reloads the edited box by its key,
    ''' discarding the changes. After a new entry it clears the fields, and the freshly loaded list
    ''' shows its first row.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Val turns the key text into a number, and blank text gives 0.
            AsignarDataBindsBuscar(CLng(Val(TextBox4.Text)))
        Else
            Limpiar()
            VerificarDatos()
        End If

    End Sub
    Public Sub Eliminar()
        ' Val of a blank key is 0, so there is nothing to delete until a record is loaded.
        If Val(TextBox4.Text) = 0 Then
            Exit Sub
        End If
        Dim msj As New frmMensaje
        msj.lblMensaje.Text = "Esta seguro de eliminar la Caja " & TextBox1.Text & "?"
        msj.ShowDialog()
        ' Only a Yes answer in the confirmation dialog deletes. On success the list is marked
        ' stale and reloaded, which shows its first row.
        If msj.DialogResult = DialogResult.Yes Then
            If sentenciaCaja.Eliminar(TextBox4.Text, TextBox2.Tag, EmpCodigo, TextBox5.Tag, UsuCodigo) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each move calls VerificarDatos first so a stale list is reloaded, then sets the position and
    ''' fetches that row's details. The binding manager keeps the position inside the list, so
    ''' Anterior on the first row and Siguiente on the last leave it where it is.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' The shared search values name the key, description, number column and tables for the dialog,
    ''' and they are set before it is shown. The where clause joins CAJA to COBRADOR and ends at the
    ''' company column, leaving the value to follow.
    ''' </summary>
    Public Sub Buscar()
        Dim buscarFrm As New BuscarCodigo
        CodigoBus = "C.NUMCAJA"
        DescripcionBus = "RTRIM(V.DESCOBRADOR)"
        NumCodigoBus = "RTRIM(C.NUMEROCAJA)"
        NombretablaBus = "CAJA C, COBRADOR V"
        buscarFrm.sentencia_where = "C.CODCOBRADOR = V.CODCOBRADOR AND C.CODEMPRESA = "
        buscarFrm.Text = "Caja"
        buscarFrm.ShowDialog()
        If buscarFrm.DialogResult = DialogResult.OK Then
            Dim res As parametros
            res = buscarFrm.ResultadoBusqueda
            ' The chosen NUMCAJA is written into TextBox4 so the hidden key matches the shown box
            ' for Modificar and Eliminar. The position over ds is not changed, so the next
            ' Siguiente moves from the old list position.
            TextBox4.Text = res.CodBuscar
            AsignarDataBindsBuscar(res.CodBuscar)
        End If
        buscarFrm.Dispose()

    End Sub

    ''' <summary>
    ''' Binds TextBox4 to the current NUMCAJA of the given list and uses that number to load the
    ''' box's details into DsMover. Each detail field is then filled by binding and unbinding
    ''' straight away. TextBox4 stays bound so BindingContext moves change the key, while the other
    ''' fields stay free for editing and lookups. Example: at a position whose NUMCAJA is 15,
    ''' TextBox4 shows 15, DsMover is loaded for box 15, and TextBox1 shows its NUMEROCAJA. The
    ''' parameter hides the ds field.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox4.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()

        Label4.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()

        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMCAJA"))


        ' The previous detail set is disposed and cleared, then replaced by a new DataSet from the
        ' data layer.
        DsMover.Dispose()
        DsMover.Clear()
        ' Val reads the text the binding has just set, so the query uses the current row's
        ' NUMCAJA.
        DsMover = sentenciaCaja.DsRecorrerDescripcion(Val(TextBox4.Text), EmpCodigo)


        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMEROCAJA"))
        ' Each lookup field gets a Tag/Text pair: the Tag holds the internal code that is saved,
        ' and the Text holds the number the user sees.
        TxtConta2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPLANCUENTA"))
        TxtConta2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPLANCUENTA"))
        TextBox5.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODCOBRADOR"))
        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCOBRADOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))

        Label4.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))
        Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPLANCUENTA"))
        Label7.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCOBRADOR"))

        ' An account of 0 resets the custom control; otherwise the bound account text is reapplied
        ' through its SetText method.
        If TxtConta2.Cuenta = 0 Then
            TxtConta2.Reset = True
        Else
            TxtConta2.SetText(TxtConta2.Text)
        End If

        ' Removing the bindings leaves the copied values in the controls but no longer ties them
        ' to DsMover, which is replaced on the next move.
        TxtConta2.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label4.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()
    End Sub


    ''' <summary>
    ''' Same copy as AsignarDataBinds but for a key given directly. It neither binds TextBox4 nor
    ''' moves the list position; Buscar and Cancelar use it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()

        Label4.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentenciaCaja.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)


        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMEROCAJA"))
        TextBox2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        TxtConta2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPLANCUENTA"))
        TxtConta2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPLANCUENTA"))
        TextBox5.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODCOBRADOR"))
        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCOBRADOR"))

        Label4.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))
        Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPLANCUENTA"))
        Label7.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCOBRADOR"))

        If TxtConta2.Cuenta = 0 Then
            TxtConta2.Reset = True
        Else
            TxtConta2.SetText(TxtConta2.Text)
        End If

        TxtConta2.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label4.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not found in StringCadena are swallowed; Enter, if allowed there, moves on to
        ' the branch field.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

                Me.TextBox2.Focus()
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

                Me.TextBox5.Focus()
            End If
            ' '*' (42) opens the branch search, but only if StringCadena contains it. The chosen
            ' code goes into Tag, and the branch number and description are looked up by that code
            ' for the company. Marking the key handled keeps '*' out of the text.
            If KeyAscii = 42 Then
                Dim buscarFrm1 As New BuscarCodigo
                Dim totalfun1 As New Funcion.Funcion
                CodigoBus = "CODSUCURSAL"
                DescripcionBus = "DESSUCURSAL"
                NumCodigoBus = "NUMSUCURSAL"
                NombretablaBus = "SUCURSAL"
                buscarFrm1.Text = "Sucursal"
                buscarFrm1.ShowDialog()
                If buscarFrm1.DialogResult = DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscarFrm1.ResultadoBusqueda
                    Me.TextBox2.Tag = resultado.CodBuscar
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                    Label4.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                End If
                buscarFrm1.Dispose()
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdGrabar.Focus()
            End If
            ' Same lookup for collectors; Enter moves focus to the save button.
            If KeyAscii = 42 Then
                Dim buscarFrm1 As New BuscarCodigo
                Dim totalfun1 As New Funcion.Funcion
                CodigoBus = "CODCOBRADOR"
                DescripcionBus = "DESCOBRADOR"
                NumCodigoBus = "NUMCOBRADOR"
                NombretablaBus = "COBRADOR"
                buscarFrm1.Text = "Cobrador"
                buscarFrm1.ShowDialog()
                If buscarFrm1.DialogResult = DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscarFrm1.ResultadoBusqueda
                    Me.TextBox5.Tag = resultado.CodBuscar
                    TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Me.TextBox5.Tag, EmpCodigo)
                    Label7.Text = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox5.Tag, EmpCodigo)

                End If
                buscarFrm1.Dispose()
                e.Handled = True
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This field has no character filter. '*' opens an account search limited to rows where
    ''' asentable = 1, and Enter goes to Grabar in edit mode or to Nuevo in browse mode.
    ''' </summary>
    Private Sub txtconta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            Dim buscarFrm As New BuscarCuenta
            Dim fun As New Funcion.Funcion
            buscarFrm.Text = "Buscar cuenta contable"
            buscarFrm.CargarConoSinAsentables("  and asentable = 1")
            buscarFrm.ShowDialog()
            If buscarFrm.DialogResult = DialogResult.OK Then
                Dim res As parametros
                res = buscarFrm.ResultadoBusqueda
                ' The chosen account code becomes the Tag, and SetText shows the account number in
                ' the control's own format.
                TxtConta2.Tag = Val(res.CodBuscarCuenta)
                TxtConta2.SetText(res.NumBuscarCuenta)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta2.Tag, EmpCodigo)
            End If
            buscarFrm.Dispose()
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            If Me.cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down cycle focus through the four fields in a loop: TextBox1, TextBox2, TextBox5,
    ''' TxtConta2 and back, with Up going the other way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'hacia arriba
                TxtConta2.Focus()
            Case Keys.Down 'hacia abajo
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'hacia arriba
                Me.TextBox1.Focus()
            Case Keys.Down 'hacia abajo
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'hacia arriba
                Me.TextBox2.Focus()
            Case Keys.Down 'hacia abajo
                TxtConta2.Focus()
        End Select
    End Sub

    Private Sub txtconta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'hacia arriba
                Me.TextBox5.Focus()
            Case Keys.Down 'hacia abajo
                TextBox1.Focus()
        End Select

    End Sub


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Runs after focus leaves the box number. The shared helper gets the save button, this
        ' field, the next field and the CAJA column names, and its returned text is passed to
        ' Mensaje.
        Mensaje(sentFuncion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "NUMCAJA", "CAJA", "NUMEROCAJA", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label4, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub txtconta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        ' A Cuenta of "0" means no account was typed. Otherwise the account number is looked up by
        ' company with " and asentable = 1" appended to the condition, and a result of 0 means not
        ' found. Example: an account found with code 57 puts its description in Label6 and 57 in
        ' the Tag.
        If TxtConta2.Cuenta <> "0" Then
            Dim resultado As Long
            resultado = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
            If resultado <> 0 Then
                Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", resultado.ToString, EmpCodigo)
                TxtConta2.Tag = resultado
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                ' Rejects the account: the control is reset, the Tag and description are cleared,
                ' and focus returns so another account can be entered.
                TxtConta2.Cuenta = "0"

                TxtConta2.Reset = True
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Tag = 0
                Label6.Text = ""
                TxtConta2.Focus()
            End If
        Else
            TxtConta2.Tag = 0
            Label6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' After the general collector check, edit mode also rejects a collector already held by a
    ''' different box. It looks in CAJA for the collector code where NUMEROCAJA differs from the
    ''' current number, with single quotes doubled so the number sits inside a SQL literal. Example:
    ''' a collector on box "3" passes while box 3 is edited but fails for a new box "4".
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox5, Me.Label7, "CODCOBRADOR", "COBRADOR", "DESCOBRADOR", "NUMCOBRADOR", EmpCodigo))
        If cmdGrabar.Enabled Then
            If TextBox5.Text.Trim <> "" Then
                If sentFuncion.Validar_Tabla_cod_string("CODCOBRADOR", "CAJA", "CODCOBRADOR", TextBox5.Tag, EmpCodigo & " AND NUMEROCAJA <> '" & TextBox1.Text.Replace("'", "''") & "' ") = True Then
                    Mensaje("Este Cobrador ya esta asignado a una Caja")
                    Label7.Text = ""
                    TextBox5.Text = ""
                    TextBox5.Focus()
                End If
            Else
                ' A blank collector also clears its description.
                Label7.Text = ""
                TextBox5.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each call creates a new viewer and report, reassigns the shared Ver and reporte variables,
    ''' and fills the report from informe.InfCaja. The viewer opens maximized with its group tree
    ''' hidden, without blocking this form.
    ''' </summary>
    Public Sub InformeCaja()
        Ver = New VerInformes
        reporte = New Reportes.infCaja
        reporte.SetDataSource(informe.InfCaja)

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdNuevo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub


End Class
End Namespace
