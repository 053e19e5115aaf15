' A Windows Forms maintenance screen for vehicle color records. It walks a list of record ids
' loaded through SentColorVehiculos and, for the current id, fetches that record's code and
' description into TextBox1 and TextBox2, keeping the id in TextBox1.Tag. Insert, modify and
' delete go through the same object: the buttons switch between a browsing set and an editing set,
' and the save mode is read from cmdGrabar's caption. CargarDatos makes the list reload lazily on
' the next navigation after a save, cancel or delete. Window state and two color names are read
' from ElriVo.xml at load and written back when the form closes.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class ColorVehiculos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object used for every list fetch, record fetch, insert, modify and delete on
    ''' this form.
    ''' </summary>
    Dim SentColorVehiculos As New SentColorVehiculos.ColorVehiculos
    ''' <summary>
    ''' When True, the next VerificarDatos call refetches dtCodigo. It starts True so the first load
    ''' fetches, and Grabar, Cancelar and Eliminar set it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo is the navigable list of record ids. dtDescripcion holds the fields of the current
    ''' record. Texto creates both, and both must exist before VerificarDatos or AsignarDataBinds
    ''' clear their rows.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Set by the right-click prompt in cmdReporte_MouseDown: 1 when the user types "2", otherwise
    ''' 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Color names kept between Configuraciones and _Closing so they can be written back unchanged.
    ''' </summary>
    Private Color1, Color2 As String

    ''' <summary>
    ''' Refresh invalidates the form and redraws it and its child controls at once on every resize.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executable. Under configuration/Usuario, an "add" entry keyed
    ''' by the form name holds "1" for maximized, and entries keyed name+"Color1" and name+"Color2"
    ''' hold color names. A missing file or missing element throws here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        'dos líneas para hacer pruebas
        Dim filename As String = ensamblado.Location()
        Dim direccion As String = filename
        direccion = Path.GetDirectoryName(filename)
        Dim fi As New IO.FileInfo(direccion & "\ElriVo.xml")
        Dim xDoc As New XmlDocument()
        xDoc.Load(fi.FullName)
        Dim config As Xml.XmlNode
        ' The three key tests below are independent, so if a key appears more than once, the last
        ' matching entry in the file wins.
        For Each config In xDoc("configuration")("Usuario")
            If config.Name = "add" Then
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If config.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Color1 = config.Attributes.GetNamedItem("value").Value.ToString
                    TopLeftColor.Color = Color.FromName(Color1)
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Color2 = config.Attributes.GetNamedItem("value").Value.ToString
                    BottomRightColor.Color = Color.FromName(Color2)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it stores "1" or "0" for the window state and the color names, then
    ''' saves the file. Only keys already present are updated, and no missing entries are created.
    ''' Color1 and Color2 are assigned only in Configuraciones, so they go back exactly as read. A
    ''' missing file or element throws during closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        'dos líneas para hacer pruebas
        Dim filename As String = ensamblado.Location()
        Dim direccion As String = filename
        direccion = Path.GetDirectoryName(filename)
        Dim fi As New IO.FileInfo(direccion & "\ElriVo.xml")
        Dim xDoc As New XmlDocument()
        xDoc.Load(fi.FullName)
        Dim config As Xml.XmlNode
        For Each config In xDoc("configuration")("Usuario")
            If config.Name = "add" Then
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        config.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        config.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    config.Attributes.GetNamedItem("value").Value = Color1
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    config.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xDoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Form-level KeyPress handler attached in Texto. Key code 27 (Escape) closes the form, which
    ''' also runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browsing state: everything except Grabar and Cancelar is enabled. DeshabilitarBotones is its
    ''' exact inverse, used while a record is being edited.
    ''' </summary>
    Private Sub HabilitarBotones()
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
    Private Sub DeshabilitarBotones()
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
    ''' Reloads the id list only when CargarDatos is set, then shows the current row. The new table
    ''' gets a fresh binding manager at position 0, so a Siguiente right after a reload lands on the
    ''' second row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentColorVehiculos.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 marks "no record loaded". Eliminar tests for it, and Grabar in insert mode does
    ''' not use it.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Besides captions and tooltips, this creates the two DataTables, so in _Load it must run
    ''' before VerificarDatos.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        cmdGrabar.Text = "&Grabar"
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
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
    End Sub
    ''' <summary>
    ''' Order matters: Texto creates the tables and the Escape handler, Configuraciones applies the
    ''' saved window state and colors, and VerificarDatos then loads the list and shows the first
    ''' record.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' The code box is locked so the record's code stays as loaded, and the id used for the update
    ''' comes from TextBox1.Tag. The changed caption is what tells Grabar to update rather than
    ''' insert.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' The caption set by Modificar or Texto selects between insert and update. Both fields must be
    ''' non-blank after trimming. On a failed save, Exit Sub leaves the form in editing mode so the
    ''' user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                If SentColorVehiculos.Insertar(TextBox1.Text.ToString, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                ' Val turns the Tag object into a number. A Tag of 0 would send id 0.
                If SentColorVehiculos.Modificar(CType(Val(TextBox1.Tag), Long), TextBox1.Text.ToString, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            ' After any successful save, the list is marked stale. In modify mode only the caption
            ' is restored and the fields keep the saved values. After an insert, the fields are
            ' cleared, the list is reloaded and the view jumps to its last row.
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                CType(Me.BindingContext.Item(dtCodigo), BindingManagerBase).Position = CType(Me.BindingContext.Item(dtCodigo), BindingManagerBase).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same state reset as a successful Grabar, without touching the database. In modify mode the
    ''' text boxes are left as they are, and the next navigation refetches both the list and the
    ''' record.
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
    ''' <summary>
    ''' Runs only when a record is loaded (Tag not 0) and frmMensaje returns Yes. On success the
    ''' fields are cleared and the list is reloaded at once, so the view shows the reloaded list's
    ''' current row.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Using frm As New frmMensaje
            frm.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                If SentColorVehiculos.Eliminar(CType(Val(TextBox1.Tag), Long), TextBox1.Text.ToString, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            End Using
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation step reloads the list if it is stale, moves the binding position, then
    ''' copies the new current row into the controls.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        CType(Me.BindingContext.Item(dtCodigo), BindingManagerBase).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' Position is clamped by the binding manager, so Anterior on the first row and Siguiente
        ' on the last row leave the position where it is and just redisplay that record.
        CType(Me.BindingContext.Item(dtCodigo), BindingManagerBase).Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        CType(Me.BindingContext.Item(dtCodigo), BindingManagerBase).Position += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        CType(Me.BindingContext.Item(dtCodigo), BindingManagerBase).Position = CType(Me.BindingContext.Item(dtCodigo), BindingManagerBase).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' After Buscar_Tabla returns, a nonzero Campo_clave_tablas is taken as the chosen record id.
    ''' The dtCodigo position is not moved, so later navigation continues from the list's previous
    ''' row rather than from the found record.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("COLORVEHICULO", "DESCOLORVEHICULO", "CODCOLORVEHICULO", "NUMCOLORVEHICULO", "Buscar Color de vehiculos", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' The bindings serve only to copy values. Binding Tag to dtCodigo puts the current row's id
    ''' into Tag, that id fetches the record into dtDescripcion, and two more bindings fill the text
    ''' boxes. Clearing everything at the end leaves those values in the controls but ties them to
    ''' neither table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCOLORVEHICULO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentColorVehiculos.DsRecorrerDescripcion(CType(Val(TextBox1.Tag), Long))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOLORVEHICULO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLORVEHICULO"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Like AsignarDataBinds but driven by an explicit id, so dtCodigo and its position are not
    ''' involved. The caller sets TextBox1.Tag itself.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentColorVehiculos.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOLORVEHICULO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLORVEHICULO"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Any character not found in StringCadena (InStr returns 0) is discarded. Enter (13) moves
    ''' focus to TextBox2 only if StringCadena contains it, since otherwise it is discarded first.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
    ''' <summary>
    ''' Same filter as TextBox1_KeyPress. Here an allowed Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' With only two fields, Up and Down both simply move focus to the other box. TextBox2_KeyDown
    ''' is the mirror.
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
    ''' Fires each time focus leaves TextBox1 and validation passes. That includes both edit modes
    ''' and the Up, Down and Enter moves to TextBox2. Whatever string funcion.crear_validated_codigo
    ''' returns is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCOLORVEHICULO", "COLORVEHICULO", "NUMCOLORVEHICULO", EmpCodigo))
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Right-click prompt for report order. Only the exact input "2" sets tipo to 1. Any other
    ''' text, including the empty string InputBox returns on cancel, sets 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim orden As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If orden = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
End Namespace
