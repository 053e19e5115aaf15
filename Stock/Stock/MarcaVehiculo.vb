' Maintenance form for vehicle brand records (a code and a description) belonging to the current
' company, run through the SentMarcaVehiculos data object. Loading fills dtCodigo with the record
' keys, and the BindingContext position over that table is the current record. AsignarDataBinds
' takes the key at that position into TextBox1.Tag, fetches the matching row into dtDescripcion
' and fills both text boxes from it. Nuevo and Modificar switch the buttons to edit mode, and
' Grabar or Cancelar switch them back; the cmdGrabar caption tells insert from modify. The
' CargarDatos flag marks when dtCodigo must be reloaded, and window state and colours are read
' from and saved to ElriVo.xml.
Imports Funcion
Imports System.ComponentModel
Imports BD
Imports SentMarcaVehiculos
Imports System.Xml

Namespace Stock
Partial Public Class MarcaVehiculo
    ''' <summary>
    ''' Data access object for brand records; every load, insert, update and delete on this form
    ''' goes through it.
    ''' </summary>
    Dim SentMarcaVehiculos As New SentMarcaVehiculos.MarcaVehiculos
    ''' <summary>
    ''' True means dtCodigo is stale; VerificarDatos reloads only while it is True and then clears
    ''' it, and save, cancel and delete set it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Keys of every brand for the company; the binding manager's position over this table decides
    ''' which record is shown.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds the row fetched for a single key; replaced on each AsignarDataBinds or
    ''' AsignarDataBindsBuscar call.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Set only by the right-click prompt on the report button: 1 when the user types "2",
    ''' otherwise 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names read from the config file and written back on close as read, so they stay
    ''' Nothing when their key is absent.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint so anything drawn on the form follows the new size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. Keys are matched against the form Name
    ''' "MarcaVehiculos" from the designer, not the class name. A value of "1" maximises the form;
    ''' any other value opens it normal.
    ''' </summary>
    Private Sub Configuraciones()
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim init As String = objAssembly.Location
        Dim Path As String = init
        ' Keeps only the folder of the executable, so ElriVo.xml must sit beside it.
        Path = System.IO.Path.GetDirectoryName(init)
        Dim Dir As New IO.FileInfo(Path & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(Dir.FullName)
        ' Walks the children of configuration/Usuario; a missing file, section or key/value
        ' attribute raises an exception during load.
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Color1 = node.Attributes.GetNamedItem("value").Value.ToString
                    ' Color.FromName does not fail on an unknown name; it returns a colour with
                    ' all ARGB components zero.
                    TopLeftColor.Color = Color.FromName(Color1)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Color2 = node.Attributes.GetNamedItem("value").Value.ToString
                    BottomRightColor.Color = Color.FromName(Color2)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites only existing add entries whose key matches the form name; keys not already in the
    ''' file are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim init As String = objAssembly.Location
        Dim Path As String = init
        Path = System.IO.Path.GetDirectoryName(init)
        Dim Dir As New IO.FileInfo(Path & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(Dir.FullName)
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized saves "1"; Normal and Minimized both save "0", so a minimized
                    ' form reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the whole file with the updated document.
        doc.Save(Dir.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browse mode: each of the eleven buttons takes the opposite state from DeshabilitarBotones,
    ''' so only save and cancel are off.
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
    ''' <summary>
    ''' Edit mode: navigation, search, delete and report are blocked until Grabar or Cancelar
    ''' restores browse mode.
    ''' </summary>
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
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' Empties the old table's rows before the reference is replaced with the freshly
            ' loaded one.
            dtCodigo.Rows.Clear()
            dtCodigo = SentMarcaVehiculos.DsRecorrerCodigo(EmpCodigo)
            ' A new table gets a new binding manager at position 0, so a reload always shows the
            ' first record.
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' A Tag of 0 means no record is selected; Eliminar checks this before deleting.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    Private Sub Texto()
        Me.Text = "Marca"
        ' Creates empty tables so the Rows.Clear calls in VerificarDatos and AsignarDataBinds have
        ' an object; Texto must run before the first VerificarDatos.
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
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates the tables and Configuraciones reads the form settings before
    ''' VerificarDatos loads and shows data.
    ''' </summary>
    Private Sub Marca_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load 'Cargando form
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
    Private Sub Modificar()
        ' The code box is locked, so the key in TextBox1.Tag still names the record being edited.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        ' This caption is how Grabar and Cancelar know they are finishing a modify rather than an
        ' insert.
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Requires a non-blank code and description, then inserts or updates depending on the
    ''' cmdGrabar caption.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        Else
            If TextBox2.Text.Trim = "" Then
                Mensaje("Ingrese una Descripción")
                TextBox2.Focus()
            Else
                If cmdGrabar.Text = "&Grabar" Then
                    If SentMarcaVehiculos.Insertar(TextBox1.Text, TextBox2.Text, "Marca de Vehiculos", UsuCodigo, EmpCodigo) = True Then
                        Mensaje("Registro guardado correctamente")
                    Else
                        Mensaje("El registro no se ha guardado")
                        ' A failed save returns while still in edit mode, so the user can correct
                        ' the data and retry.
                        Exit Sub
                    End If
                Else
                    ' The key comes from TextBox1.Tag, which was set by navigation or by Buscar.
                    If SentMarcaVehiculos.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Marca de Vehiculos", UsuCodigo, EmpCodigo) = True Then
                        Mensaje("Registro Modificado")
                    Else
                        Mensaje("Registro No se Modifico")
                        Exit Sub
                    End If
                End If
                TextBox1.ReadOnly = False
                HabilitarBotones()
                cmdNuevo.Focus()
                ' The key list is reloaded on the next VerificarDatos, so the new or changed
                ' record appears in navigation.
                CargarDatos = True
                ' After a modify only the caption is reset and the edited values stay on screen;
                ' after an insert the list is reloaded and the last key is shown.
                If cmdGrabar.Text = "&Grabar Mod." Then
                    cmdGrabar.Text = "&Grabar"
                Else
                    Limpiar()
                    VerificarDatos()
                    ' Moves to the last key, for example position 5 when there are 6 keys.
                    BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                    AsignarDataBinds()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode. In modify mode the boxes keep their current text; in insert mode the form
    ''' clears, reloads and shows the first record.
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
    ''' Runs only while a record is selected (non-zero Tag) and asks for confirmation first.
    ''' </summary>
    Private Sub Eliminar()

        If Val(TextBox1.Tag) <> 0 Then
            Dim X As New frmMensaje
            X.lblMensaje.Text = "¿Está seguro de eliminar este registro?"

            X.ShowDialog()

            ' Only Yes deletes; any other result just disposes the dialog.
            If X.DialogResult = Windows.Forms.DialogResult.Yes Then
                If SentMarcaVehiculos.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Marca de Vehiculos", UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    ' CargarDatos was set just before, so this reloads the key list and shows the
                    ' first remaining record.
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            X.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation step first reloads the key list if it is stale, then moves the position and
    ''' shows that record.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' The binding manager keeps the position within the rows, so stepping back from the first
        ' record stays on it.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        ' Likewise, stepping past the last record leaves the position on the last row.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the shared search over the brand table; afterwards a non-zero Campo_Clave_Tablas is
    ''' taken as the chosen key.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("MARCAVEHICULO", "DESMARCAVEHICULO", "CODMARCAVEHICULO", "NUMMARCAVEHICULO", _
                     "Buscar Marca de Vehiculo")

        If Campo_Clave_Tablas <> 0 Then
            TextBox1.Tag = Campo_Clave_Tablas
            ' Shows the found record without moving the position in dtCodigo, so the next
            ' navigation step continues from the earlier position.
            AsignarDataBindsBuscar(Campo_Clave_Tablas)
        End If
    End Sub
    ''' <summary>
    ''' Also clears the form's own bindings, not just those of the two text boxes.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding Tag first puts the current key into TextBox1.Tag, and Val(TextBox1.Tag) then selects
    ''' the row to fetch.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODMARCAVEHICULO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMarcaVehiculos.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMARCAVEHICULO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMARCAVEHICULO"))
        ' Removing the bindings leaves the boxes holding the values they received, detached from
        ' both tables, so typing never writes into them.
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but the key comes from the caller and TextBox1.Tag is left as the
    ''' caller set it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentMarcaVehiculos.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMARCAVEHICULO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMARCAVEHICULO"))
        LimpiarDatabinds()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Any character not in StringCadena is swallowed; Enter moves focus only if character 13
        ' is one of the allowed characters.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
        End If
        ' Setting Handled stops the rejected character from reaching the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down both move to the other box, since the form has only two fields.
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
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Passes the save button, both boxes, column and table names and the company to the shared
        ' helper, and shows the text it returns.
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, TextBox1, TextBox2, "CODMARCAVEHICULO", "MARCAVEHICULO", "NUMMARCAVEHICULO", EmpCodigo))
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Right-click asks for the report order; "2" gives tipo 1, and anything else, including an
    ''' empty or cancelled entry, gives 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim aux As String = InputBox("Ingrese el orden del reporte" & vbCrLf _
                                   & "1 Orden Alfabético" & vbCrLf _
                                   & "2 Orden Numerico")


            If aux = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
End Namespace
