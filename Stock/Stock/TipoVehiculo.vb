' A form for keeping the current company's vehicle types, each a code and a description, with
' browsing, insert, modify, delete and search. Load restores the window state and gradient colours
' from an XML file next to the assembly, and Closing writes them back. All data access goes
' through one SentTipoVehiculo instance. dtCodigo holds the company's keys, and its BindingContext
' position marks the current record, whose details AsignarDataBinds loads into dtDescripcion and
' copies into the text boxes. The caption of cmdGrabar ("&Grabar" or "&Grabar Mod.") decides
' whether saving inserts or updates.
Imports System.Data.SqlClient
Imports SentTipoVehiculo
Imports System.Xml
Namespace Stock
Partial Public Class TipoVehiculo
    Dim SentTipoVehiculo As New SentTipoVehiculo.TipoVehiculo
    ''' <summary>
    ''' Starts True so the first VerificarDatos loads the key list, and is set True again after each
    ''' save, cancel or delete so the next navigation reloads it.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' One row per record key (CODTIPOVEHICULO); the currency manager position on this table is the
    ''' current record.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail rows for the single key currently shown; replaced on every display.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Set only by cmdReporte_MouseDown: 1 when the user types "2", otherwise 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names read at load; Closing writes them back, so they round-trip unchanged unless
    ''' reassigned.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Scans the "add" entries under configuration/Usuario in OndaNet.xml, in the assembly's
    ''' folder. The form name as key gives the window state, and the name plus "Color1" or "Color2"
    ''' gives the gradient colours by colour name. A missing file makes XmlDocument.Load throw.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim s As String
        s = asm.Location
        s = System.IO.Path.GetDirectoryName(s)

        Dim fi As New IO.FileInfo(s + "\OndaNet.xml")
        Dim doc As New XmlDocument()
        doc.Load(fi.FullName)
        For Each elem As XmlNode In doc("configuration")("Usuario")
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", gives a normal window.
                    If elem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Color1 = elem.Attributes.GetNamedItem("value").Value.ToString
                    TopLeftColor.Color = Color.FromName(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Color2 = elem.Attributes.GetNamedItem("value").Value.ToString
                    BottomRightColor.Color = Color.FromName(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it only updates entries that already exist and adds none, then
    ''' saves the whole file back to the same path.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim s As String
        s = asm.Location
        s = System.IO.Path.GetDirectoryName(s)

        Dim fi As New IO.FileInfo(s + "\OndaNet.xml")
        Dim doc As New XmlDocument()
        doc.Load(fi.FullName)
        For Each elem As XmlNode In doc("configuration")("Usuario")
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stored as "1" for maximized and "0" for anything else, including minimized,
                    ' matching what Configuraciones expects on the next load.
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        elem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    elem.Attributes.GetNamedItem("value").Value = Color1
                End If

                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    elem.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Esc (27) closes the form, which in turn triggers
    ''' _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Browsing state. DeshabilitarBotones is its exact inverse, leaving only Grabar and Cancelar
    ''' enabled while a record is edited.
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
    ''' Reloads the key list only when flagged. The new table gets its own currency manager at
    ''' position 0, so after a reload the first record is shown.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            ' Needs the table created in Texto, which is why _Load calls Texto before
            ' VerificarDatos.
            dtCodigo.Rows.Clear()
            dtCodigo = SentTipoVehiculo.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 means no record is selected; Eliminar refuses to act on it.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox2.Text = ""

    End Sub

    Private Sub Texto()
        ' Empty tables exist so that the first Rows.Clear calls in VerificarDatos and
        ' AsignarDataBinds have something to clear.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código"
        Label2.Text = "Descripción"
        ' Puts the form in insert mode; Grabar and Cancelar compare against this exact caption.
        cmdGrabar.Text = "&Grabar"

        Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: Texto creates the tables before VerificarDatos binds to them, and
    ''' HabilitarBotones sets browsing state before the first record is shown.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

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
        Eliminar()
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

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click

    End Sub
    ''' <summary>
    ''' Insert mode: the caption stays "&amp;Grabar", and Limpiar resets Tag to 0 so no old key is
    ''' reused.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Locks the code and changes the caption so Grabar takes the update branch, which uses the key
    ''' still held in TextBox1.Tag.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both fields must be non-blank after trimming. On a failed insert or update it returns while
    ''' still in edit state, so the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If


        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then

            If SentTipoVehiculo.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else

            ' Val(Tag) is the key set by AsignarDataBinds or Buscar; an update leaves the code box
            ' read-only, so only the description can change.
            If SentTipoVehiculo.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If

        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Forces the key list to reload, since it no longer matches the table.
        CargarDatos = True
        ' After an update only the caption is restored and the edited values stay shown. After an
        ' insert the list reloads and moves to its last row (5 rows gives position 4), and that
        ' row is displayed.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

    End Sub
    ''' <summary>
    ''' Returns to browsing and flags a reload, whichever mode was active.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' Cancelling a modification restores the insert caption and reloads the shown record.
        ' Cancelling an insert clears the fields and reloads the list.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Re-reads the stored record by its key, discarding the unsaved edits in the boxes.
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        Else

            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' Only runs when a record is shown (Tag is not 0); otherwise it just refocuses Nuevo.
        If Not (Val(TextBox1.Tag) = 0) Then
            Dim dialogo As New frmMensaje
            dialogo.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            dialogo.ShowDialog()
            ' Only a Yes result from the confirmation dialog proceeds to delete.
            If dialogo.DialogResult = Windows.Forms.DialogResult.Yes Then
                If SentTipoVehiculo.Eliminar(Val(TextBox1.Tag()), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    ' After a delete the list reloads and its first record is displayed before the
                    ' message appears.
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If

            End If
            dialogo.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation reloads the list first if flagged, moves the position, then redisplays.
    ''' CurrencyManager clamps the position, so Anterior at 0 stays at 0 and Siguiente on the last
    ''' row stays there.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Buscar_Tabla is given the table, description, key and number columns, and Campo_clave_tablas
    ''' is read afterwards. A value of 0 leaves the form unchanged. A chosen record is shown without
    ''' moving the dtCodigo position, so the next navigation continues from the old list position.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("TIPOVEHICULO", "DESTIPOVEHICULO", "CODTIPOVEHICULO", "NUMTIPOVEHICULO", "Buscar Tipo de Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "")

        If Not CDbl(Campo_clave_tablas) = 0 Then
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
    ''' The Tag binding is added first so Tag holds the current row's key before the details are
    ''' queried with it. The text bindings then fill both boxes from the detail table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODTIPOVEHICULO"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTipoVehiculo.DsRecorrerDescripcion(Val(TextBox1.Tag))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOVEHICULO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOVEHICULO"))

        ' Dropping all bindings leaves the shown values as plain text, so edits in the boxes are
        ' never written back into the tables.
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Like AsignarDataBinds, but the key is given directly, and neither Tag nor the list position
    ''' is touched.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = SentTipoVehiculo.DsRecorrerDescripcion(parametro)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOVEHICULO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOVEHICULO"))

        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are swallowed by marking the event handled. Enter moves
    ''' to the description only when Chr(13) is itself in StringCadena.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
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
    ''' Same filter as TextBox1; Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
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
    ''' Up and Down both jump to the other box, since there are only two fields.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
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
    ''' After leaving the code box, crear_validated_codigo receives the save button, both boxes, the
    ''' column and table names and the company, and its returned text is shown with Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODTIPOVEHICULO", "TIPOVEHICULO", "NUMTIPOVEHICULO", EmpCodigo))
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Only a right click prompts. An input of "2" selects 1, and any other answer, including an
    ''' empty one from Cancel, selects 0; left clicks leave tipo as it was.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Orden As String
        If e.Button = MouseButtons.Right Then
            Orden = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            If Orden = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
End Namespace
