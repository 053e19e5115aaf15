' Maintains vehicle entry records for the current company: a plate number plus type, color and
' brand codes, browsed one at a time and inserted, modified or deleted through
' SentIngresoVehiculos. A table of record codes (dtCodigo) drives navigation through the form's
' BindingContext. For each position, the full record is fetched into dtDescripcion and copied into
' the text boxes and labels. The CargarDatos flag marks when the code table must be fetched again,
' and the Grabar button's caption records whether a save is an insert or a modification. Window
' state and two color settings are read from ElriVo.xml on load and written back on closing.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class IngresoVehiculos
	
	''' <summary>
	''' Data access object for this form; every fetch, insert, modify and delete below goes through
	''' it.
	''' </summary>
	Dim SentIngresoVehiculos As New SentIngresoVehiculos.IngresoVehiculos
	''' <summary>
	''' True means dtCodigo must be fetched again on the next VerificarDatos call. It starts True so
	''' the first load fetches, and Grabar, Cancelar and Eliminar set it again after changes.
	''' </summary>
	Dim CargarDatos As Boolean = True
	Dim objFuncion As Funcion.Funcion = New Funcion.Funcion

	''' <summary>
	''' Holds the record codes for the company; its currency manager position is the record being
	''' shown. dtDescripcion holds the single full record for that code.
	''' </summary>
	Private dtCodigo As DataTable
	Private dtDescripcion As DataTable
    Private dtCargarTipoVehiculo As DataTable
    Private dtCargarColorVehiculo As DataTable
    Private dtCargarMarcaVehiculo As DataTable
    ''' <summary>
    ''' Set to 1 or 0 by the right-click report prompt, with 1 when the answer is "2".
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Color names read at load, kept so _Closing can write the same values back.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

	Private Sub _Resize(sender As Object, e As EventArgs) Handles Me.Resize
		Me.Refresh()
	End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. XmlDocument.Load throws if the
    ''' file is missing, and the form's Load handler does not catch it. Only "add" nodes under
    ''' configuration/Usuario whose key matches this form's Name are used. If a key is absent, that
    ''' setting keeps its designer value.
    ''' </summary>
    Private Sub Configuraciones()
        Dim CurrentAssembly As System.Reflection.Assembly
        CurrentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sAssembly As String
        sAssembly = CurrentAssembly.Location
        Dim FilePath As String
        FilePath = sAssembly
        FilePath = System.IO.Path.GetDirectoryName(sAssembly)
        Dim fXmlFile As New System.IO.FileInfo(FilePath & "\ElriVo.xml")
        Dim oDoc As New XmlDocument
        oDoc.Load(fXmlFile.FullName)
        Dim oNode As XmlNode
        ' Indexing by element name gives the first configuration element and its first Usuario
        ' child; child nodes that are not "add" elements, such as XML comments, are skipped.
        For Each oNode In oDoc("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", gives a normal window.
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Color1 = oNode.Attributes.GetNamedItem("value").Value.ToString
                    ' Color.FromName looks the color up by name, so the file stores color names
                    ' such as "Red" rather than numbers.
                    Me.TopLeftColor.Color = Color.FromName(Color1)
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Color2 = oNode.Attributes.GetNamedItem("value").Value.ToString
                    Me.BottomRightColor.Color = Color.FromName(Color2)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes back the same keys that Configuraciones read, loading the file again rather than
    ''' reusing the earlier document. Only existing add entries are updated; a key missing from the
    ''' file is not created.
    ''' </summary>
    Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim CurrentAssembly As System.Reflection.Assembly
        CurrentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sAssembly As String
        sAssembly = CurrentAssembly.Location
        Dim FilePath As String
        FilePath = sAssembly
        FilePath = System.IO.Path.GetDirectoryName(sAssembly)
        Dim fXmlFile As New System.IO.FileInfo(FilePath & "\ElriVo.xml")
        Dim oDoc As New XmlDocument
        oDoc.Load(fXmlFile.FullName)
        Dim oNode As XmlNode
        For Each oNode In oDoc("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized form is saved as "0", the same as a normal one.
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Color1 and Color2 were filled at load from these same keys, so these lines write
                ' back the names read then.
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file, including entries for other forms, which are left as
        ' loaded.
        oDoc.Save(fXmlFile.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. The character code is compared with Keys.Escape,
    ''' whose value 27 equals the Escape character code.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browsing state: record and navigation commands are on, and Grabar and Cancelar are off.
    ''' DeshabilitarBotones is its exact inverse and is used while a record is being entered or
    ''' edited.
    ''' </summary>
    Private Sub HabilitarBotones()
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
    Private Sub DeshabilitarBotones()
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
    ''' Fetches the code list only when CargarDatos is set, then shows the record at the current
    ''' position. Texto must have created dtCodigo first, since the old table's rows are cleared
    ''' before it is replaced.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentIngresoVehiculos.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 marks that no stored record is loaded; Eliminar checks TextBox1's Tag for this,
    ''' and Grabar sends it as the key on modification. Text boxes 3 to 5 keep the lookup code in
    ''' Tag and the visible number in Text, and labels 6 to 8 show the description.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.Label6.Text = ""
        Me.Label7.Text = ""
        Me.Label8.Text = ""

        Me.TextBox3.Tag = 0
        Me.TextBox3.Text = ""
        Me.TextBox4.Tag = 0
        Me.TextBox4.Text = ""
        Me.TextBox5.Tag = 0
        Me.TextBox5.Text = ""
    End Sub

    Private Sub Texto()
        ' The tables are created empty here so the first VerificarDatos and AsignarDataBinds calls
        ' have rows to clear before replacing them.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtCargarTipoVehiculo = New DataTable("TIPOVEHICULO")
        dtCargarColorVehiculo = New DataTable("COLORVEHICULO")
        dtCargarMarcaVehiculo = New DataTable("MARCAVEHICULO")

        Me.Label1.Text = "Chapa Nº"
        Me.Label3.Text = "Tipo Vehiculo"
        Me.Label4.Text = "Color Vehiculo"
        Me.Label5.Text = "Marca Vehiculo"

        Me.cmdGrabar.Text = "&Grabar"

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
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto must create the tables before VerificarDatos uses them, and
    ''' VerificarDatos runs last so the first record is shown after the buttons are in browsing
    ''' state.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Texto()
        Call Limpiar()
        Call AsignarEventos(Me)
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click

    End Sub
    ''' <summary>
    ''' Enters insert mode; the caption stays "&amp;Grabar", so Grabar will call Insertar.
    ''' </summary>
    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        Me.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Enters modify mode and locks the plate box. Grabar and Cancelar test this caption to choose
    ''' the modify path, so the strings must match exactly.
    ''' </summary>
    Private Sub Modificar()
        Me.TextBox1.ReadOnly = True
        Call DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox3.Focus()
    End Sub

    Private Sub Grabar()
        ' A plate is required in both modes; on a blank plate the form stays in editing state.
        If Me.TextBox1.Text.Trim = "" Then
            Call Mensaje("Ingrese un Número de Chapa")
            Me.TextBox1.Focus()
            Exit Sub
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' The Tags hold the lookup codes for type, color and brand. After Nuevo with no lookup
            ' chosen, they still hold 0 from Limpiar.
            If SentIngresoVehiculos.Insertar(Me.TextBox1.Text, Me.TextBox3.Tag, UsuCodigo, EmpCodigo, Me.TextBox4.Tag, Me.TextBox5.Tag) Then
                Call Mensaje("Registro guardado correctamente")
            Else
                Call Mensaje("El registro no se ha guardado")
                ' On failure the method exits with the buttons still in editing state, so the user
                ' can retry or cancel.
                Exit Sub
            End If
        Else
            ' Val(TextBox1.Tag) is the code of the displayed record, filled by AsignarDataBinds or
            ' Buscar.
            If SentIngresoVehiculos.Modificar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, Me.TextBox3.Tag, UsuCodigo, EmpCodigo, Me.TextBox4.Tag, Me.TextBox5.Tag) Then
                Call Mensaje("Registro Modificado")
            Else
                Call Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        Me.TextBox1.ReadOnly = False
        Call HabilitarBotones()

        Me.cmdNuevo.Focus()
        ' Marks the code list as out of date. After a modification it is fetched again on the next
        ' navigation; after an insert it is fetched right away below.
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
            ' After an insert, moves to the last row of the fetched codes and shows it; with 5
            ' rows, the position becomes 4.
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            Call AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Undoes Modificar or Nuevo without saving. In modify mode only the caption is restored, and
    ''' the edited values stay on screen until the next navigation. In insert mode the boxes are
    ''' cleared and the record at the current position is shown again.
    ''' </summary>
    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' Only a loaded record (nonzero Tag) can be deleted. After a successful delete the code
        ' list is fetched again and the record at the current position is shown.
        If Val(Me.TextBox1.Tag) <> 0 Then
            If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + vbYesNo, "Eliminar") = MsgBoxResult.Yes Then
                If SentIngresoVehiculos.Eliminar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, UsuCodigo, EmpCodigo, Me.TextBox4.Tag, Me.TextBox3.Tag, Me.TextBox5.Tag) Then
                    Call Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
                    Call Mensaje("Registro Eliminado")
                Else
                    Call Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method fetches the list if needed, moves the currency manager for dtCodigo,
    ''' then copies that row's record into the controls.
    ''' </summary>
    Private Sub Primero()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Call VerificarDatos()
        ' The currency manager keeps the position within the rows, so stepping back from the first
        ' row leaves it at 0, and stepping past the last row stays on the last one.
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        ' Opens the shared lookup over the join of entries and vehicle types, showing the type
        ' description, entry code and plate. The choice comes back in the shared
        ' Campo_clave_tablas, where 0 means nothing was picked.
        Buscar_Tabla("VEHICULOPORTERO VP LEFT JOIN TIPOVEHICULO TV ON VP.CODTIPOVEHICULO = TV.CODTIPOVEHICULO", "TV.DESTIPOVEHICULO", "VP.CODVEHICULOPORTERO", "VP.NUMCHAPA", "Buscar Ingreso de Vehiculos", "VP.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then

            Me.TextBox1.Tag = Campo_clave_tablas

            ' Loads the chosen record by key without moving the currency manager, so Anterior and
            ' Siguiente continue from the position held before the search.
            Call AsignarDataBindsBuscar(Campo_clave_tablas)

        End If
    End Sub

    ''' <summary>
    ''' Removes every binding the two binding methods add. Both call this again at their end, so the
    ''' controls keep the values just copied but stay unlinked from the tables.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.Label6.DataBindings.Clear()
        Me.Label7.DataBindings.Clear()
        Me.Label8.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binds TextBox1.Tag to the current dtCodigo row to get its code, fetches that record into
    ''' dtDescripcion, binds each control to it, then removes all bindings again.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODVEHICULOPORTERO")) 'vaciar campo de codigo en tag
        dtDescripcion.Rows.Clear()
        ' Reads the Tag filled by the binding just added, so this must stay after that binding.
        dtDescripcion = SentIngresoVehiculos.DsRecorrerDescripcion(Val(Me.TextBox1.Tag))

        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHAPA"))

        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTIPOVEHICULO"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOVEHICULO"))
        Me.Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOVEHICULO"))

        Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOLORVEHICULO"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOLORVEHICULO"))
        Me.Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLORVEHICULO"))

        Me.TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMARCAVEHICULO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMARCAVEHICULO"))
        Me.Label8.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMARCAVEHICULO"))

        ' Because the bindings are cleared, later typing does not flow back into dtDescripcion;
        ' saves go through SentIngresoVehiculos instead.
        Call LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but for a key supplied by Buscar and without the Tag binding,
    ''' which Buscar sets itself.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Call LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = SentIngresoVehiculos.DsRecorrerDescripcion(parametro)
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHAPA"))

        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTIPOVEHICULO"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOVEHICULO"))
        Me.Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOVEHICULO"))

        Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOLORVEHICULO"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOLORVEHICULO"))
        Me.Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLORVEHICULO"))

        Me.TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMARCAVEHICULO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMARCAVEHICULO"))
        Me.Label8.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMARCAVEHICULO"))


        Call LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' StringCadena is the shared set of allowed characters; any other key is swallowed by setting
    ''' Handled. Enter moves focus only if StringCadena contains it, continuing the chain through
    ''' TextBox3, TextBox4, TextBox5 and Grabar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then Me.TextBox3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then Me.TextBox1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move between boxes; Up from the plate box wraps to the brand box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Checks the plate when focus leaves, passing the Grabar button and the next box; the returned
    ''' text is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(objFuncion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox3, "CODVEHICULOPORTERO", "VEHICULOPORTERO", "NUMCHAPA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' A right click asks for the report order. The answer "2" sets tipo to 1, and any other
    ''' answer, including an empty one from Cancel, sets 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim tipo As String
            tipo = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If tipo = CStr(2) Then
                Me.tipo = 1
            Else
                Me.tipo = 0
            End If
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Each lookup box is checked against its table when focus leaves: TextBox3 for type, TextBox4
    ''' for color and TextBox5 for brand, each with its label for the description.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(objFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label6, "CODTIPOVEHICULO", "TIPOVEHICULO", "DESTIPOVEHICULO", "NUMTIPOVEHICULO", EmpCodigo))
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(objFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox4, Me.Label7, "CODCOLORVEHICULO", "COLORVEHICULO", "DESCOLORVEHICULO", "NUMCOLORVEHICULO", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(objFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox5, Me.Label8, "CODMARCAVEHICULO", "MARCAVEHICULO", "DESMARCAVEHICULO", "NUMMARCAVEHICULO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Character code 42, an asterisk, opens the type lookup instead of being typed. It is tested
    ''' after the StringCadena filter, so it works only when StringCadena contains it. A pick fills
    ''' the code, number and description, and the key itself is swallowed either way.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then Me.TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOVEHICULO TV", "TV.DESTIPOVEHICULO", "TV.CODTIPOVEHICULO", "TV.NUMTIPOVEHICULO", "Buscar Tipo Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same pattern for colors; Enter moves on to the brand box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then Me.TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("COLORVEHICULO CV", "CV.DESCOLORVEHICULO", "CV.CODCOLORVEHICULO", "CV.NUMCOLORVEHICULO", "Buscar Color de Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same pattern for brands; Enter moves to Grabar, ending the entry chain.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then Me.cmdGrabar.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MARCAVEHICULO MV", "MV.DESMARCAVEHICULO", "MV.CODMARCAVEHICULO", "MV.NUMMARCAVEHICULO", "Buscar Marca de Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
