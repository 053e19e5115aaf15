' Browses, creates, modifies and deletes records that hold a code, a description and an active
' flag for the current EmpCodigo, through the SentTipoHabitacion data layer. Navigation walks
' dtCodigo, a list of ids; for the current id, AsignarDataBinds fetches the detail row into
' dtDescripcion and copies it into the controls. The CargarDatos flag makes VerificarDatos reload
' that list lazily, after a save, cancel or delete, at the next navigation. The caption of
' cmdGrabar doubles as the insert/modify mode switch. Window state and two colors are read from
' ElriVo.xml beside the executing assembly on load and written back on close.
Option Explicit On

Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Reflection.Assembly


Namespace Stock
Partial Public Class TipoHabitacion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Data layer instance; every load, insert, modify and delete in this form goes through it.
    ''' </summary>
    Private SentTipoHabitacion As New SentTipoHabitacion.TipoHabitacion 'Capa de Transferencia de datos
    ''' <summary>
    ''' True means dtCodigo must be refetched before the next navigation; it starts True so the
    ''' first VerificarDatos in _Load fills the list.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Id list for the company, with column CODTIPOHABITACION, which the BindingContext navigation
    ''' moves through.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Detail row for the current id, refetched each time a record is shown.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order picked by a right click: 1 for numeric, 0 otherwise.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Color names kept as read from the XML so _Closing writes back exactly the same strings.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String


#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Repaints the whole form so its drawing follows the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Only "add" nodes that already sit under configuration/Usuario are read; a key missing from
    ''' the file leaves the window state and colors as they are, and leaves Color1/Color2 at
    ''' Nothing.
    ''' </summary>
    Private Sub Configuraciones()
        Dim codigo As Reflection.Assembly = GetExecutingAssembly
        Dim rutaAcceso As String = codigo.Location
        Dim rutaDirectorio As String = rutaAcceso
        rutaDirectorio = Path.GetDirectoryName(rutaAcceso)
        ' The settings file is resolved against the directory of the executing assembly, not the
        ' working directory.
        Dim Archi As FileInfo = New FileInfo(rutaDirectorio & "\ElriVo.xml")
        ' CREACION DEL DOCUMENTO XML
        Dim mixml As XmlDocument = New XmlDocument()
        ' CARGA DE DATOS DENTRO DE NUEVO .XML
        mixml.Load(Archi.FullName)
        Dim nodo As XmlNode
        For Each nodo In mixml("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Keys are matched against the form's Name, so each form that uses the same file
                ' has its own entries, e.g. Name, Name & "Color1", Name & "Color2".
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Only the exact string "1" maximizes; any other value gives a normal window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' PARA LOS COLORES
                ' DEL FORMULARIO
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' Color.FromName accepts a known color name; the raw string is also stored for
                    ' the write-back on close.
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color1 = nodo.Attributes.GetNamedItem("value").Value.ToString
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = nodo.Attributes.GetNamedItem("value").Value.ToString
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the file, updates only the keys that already exist for
    ''' this form and saves, so no new entries are ever created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim codigo As Reflection.Assembly = GetExecutingAssembly
        Dim rutaAcceso As String = codigo.Location
        Dim rutaDirectorio As String = rutaAcceso
        rutaDirectorio = Path.GetDirectoryName(rutaAcceso)
        Dim Archi As FileInfo = New FileInfo(rutaDirectorio & "\ElriVo.xml")
        ' CREACION DEL DOCUMENTO XML
        Dim mixml As XmlDocument = New XmlDocument()
        ' CARGA DE DATOS DENTRO DE NUEVO .XML
        mixml.Load(Archi.FullName)
        ' REPETIMOS EL PROCESO
        Dim nodo As XmlNode
        For Each nodo In mixml("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' PARA LOS COLORES
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' Writes back the names read at load, so colors are persisted unchanged, not
                    ' taken from the current controls.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' GUARDA EL .XML
        mixml.Save(Archi.FullName)
    End Sub
    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto; character 27 is Escape and closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim t As Short
        t = Asc(e.KeyChar)
        If t = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse state: edit and navigation actions on, Grabar/Cancelar off. DeshabilitarBotones below
    ''' is its exact inverse for edit state.
    ''' </summary>
    Private Sub HabilitarBotones()
        'PARA LOS BOTONES DE OPCIONES DEL USUARIO
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True

        'PARA LOS BOTONES DE DESPLAZAMIENTO
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

        'PARA LOS BOTONES DE REPORTE
        cmdReporte.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit state: only Grabar and Cancelar stay usable, so navigation cannot move the row while a
    ''' record is being entered.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        'PARA LOS BOTONES DE OPCIONES DEL USUARIO
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False

        'PARA LOS BOTONES DE DESPLAZAMIENTO
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        'PARA LOS BOTONES DE REPORTE
        cmdReporte.Enabled = False
    End Sub
    ''' <summary>
    ''' Reloads the id list and shows the current row only when CargarDatos is set, then clears the
    ''' flag. dtCodigo must already exist, so Texto has to run first.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentTipoHabitacion.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Tag 0 marks "no record loaded"; Eliminar relies on it to do nothing.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        CheckBox1.Checked = False
    End Sub
    ''' <summary>
    ''' Besides setting captions, this creates both DataTables, which VerificarDatos and
    ''' AsignarDataBinds clear before refilling.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        'TRADUCCION DEL FORMULARIO
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        CheckBox1.Text = "Activo"
        cmdGrabar.Text = "&Grabar"

        'DEFINE LOS TITULOS EN TOOLTIP
        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        'DEFINICION DE EVENTOS
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates the tables before VerificarDatos uses them, and
    ''' HabilitarBotones puts the form in browse state before the first record is shown.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'CARGA LOS TEXTOS DEL FORMULARIO
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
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
    End Sub
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code box is locked so the id held in TextBox1.Tag and the visible code stay paired; the
    ''' caption change is what Grabar reads as modify mode.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Both text fields must be non-blank after trimming. The caption decides insert versus modify.
    ''' On a failed call it exits and stays in edit state so the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        Dim Activo As Long
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        ElseIf TextBox2.Text.Trim() = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        If CheckBox1.Checked Then
            Activo = 1
        Else
            Activo = 0
        End If
        If cmdGrabar.Text = "&Grabar" Then
            If SentTipoHabitacion.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, Activo) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' Modify is keyed by the id in TextBox1.Tag, not by the code text.
            If SentTipoHabitacion.Modificar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, Activo) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' The flag makes the next VerificarDatos refetch the list, so a modified record shows its
        ' new values on the next navigation.
        CargarDatos = True

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' After an insert the view jumps to the last row of the reloaded list, e.g. position 5
            ' of a six-row list.
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit state without saving. Cancelling a modification only restores the caption and
    ''' keeps the shown values; cancelling a new entry clears the fields and redisplays the current
    ''' row.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' Val of Tag is 0 after Limpiar or a new entry, so only a displayed record can be deleted.
        If Val(TextBox1.Tag) <> 0 Then
            Dim res As frmMensaje
            res = New frmMensaje
            res.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            res.ShowDialog()
            ' Only an explicit Yes from the confirmation dialog deletes.
            If res.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' After a delete the list is refetched and the row at the current position is
                ' shown.
                If SentTipoHabitacion.Eliminar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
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
    ''' The BindingContext CurrencyManager keeps Position within 0 to Count - 1, so first, previous,
    ''' next and last never go out of range; e.g. Anterior at position 0 stays at 0.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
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
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()


        ' The lookup is given the table, description, id and code column names; the chosen id
        ' comes back in Campo_clave_tablas, with 0 meaning nothing was picked.
        Buscar_Tabla("TIPOHABITACION", "DESTIPOHABITACION", "CODTIPOHABITACION", "NUMTIPOHABITACION", "Buscar Tipo Habitación", "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            ' Only the fields and Tag change; the position in dtCodigo stays where it was, so the
            ' next navigation starts from the previous row.
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear() ' DESCONECTA TODOS LOS DATABINDING QUE TENGA EL FORMULARIO
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' The Tag binding to dtCodigo sets TextBox1.Tag to the current id, which is then read to fetch
    ''' the detail row. Every binding is removed at the end, so controls receive a one-time copy and
    ''' edits never write back to the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODTIPOHABITACION"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTipoHabitacion.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOHABITACION"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOHABITACION"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTIVO"))
        LimpiarDatabinds()

    End Sub
    ''' <summary>
    ''' Same one-time copy as AsignarDataBinds, but for an id given directly instead of the current
    ''' dtCodigo row.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentTipoHabitacion.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOHABITACION"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOHABITACION"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTIVO"))
        LimpiarDatabinds()

    End Sub
    ''' <summary>
    ''' Only characters found in StringCadena get through; anything else is cancelled through
    ''' Handled. Enter moves to the description only if StringCadena contains Chr(13).
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim punto As Short
        punto = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(punto)) = 0 Then
            punto = 0
        Else
            If punto = 13 Then
                TextBox2.Focus()
            End If
        End If
        If punto = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as the code box; Enter here moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim punto As Short
        punto = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(punto)) = 0 Then
            punto = 0
        Else
            If punto = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If punto = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down both jump to the other field, since only two fields exist.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Passes the save button, both boxes, the id, table and code column names and the company to
    ''' the shared helper, and shows whatever text it returns through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODTIPOHABITACION", "TIPOHABITACION", "NUMTIPOHABITACION", EmpCodigo))
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    ''' <summary>
    ''' Right click asks for the report order. Only the answer "2" selects numeric order; any other
    ''' answer, including an empty one, selects alphabetical.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim aa As String
            aa = InputBox("Ingrese el orden del reporte" & vbNewLine & "1 Orden Alfabético" & vbNewLine & "2 Orden Numerico")
            If aa = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

#End Region


End Class
End Namespace
