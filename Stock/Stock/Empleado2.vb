' Runs a Windows Forms screen that lists, creates, edits and deletes EMPLEADO2 records, each made
' of a code, a description and a cargo picked from a combo box. On load it creates empty tables,
' reads the window state and two colour names from ElriVo.xml in the assembly's folder, and loads
' the list of record keys into dtCodigo. Closing the form writes the window state and colours back
' to the same file. The navigation buttons move the BindingContext position over dtCodigo.
' AsignarDataBinds then fetches the detail row for that key and copies it into the controls by
' binding and then unbinding. Nuevo and Modificar lock navigation until Grabar or Cancelar runs,
' and the CargarDatos flag makes VerificarDatos reload the keys only after a change.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.DataSet

Namespace Stock
Partial Public Class Empleado2
    ''' <summary>
    ''' Data-access object shared by every load, insert, modify and delete call in the form.
    ''' </summary>
    Dim SentEmpleado2 As New SentEmpleado2.Empleado2
    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo. It starts True so the first load
    ''' fetches the keys, and Grabar, Cancelar and Eliminar set it back to True after a change.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list the navigation buttons step through. Its position in BindingContext marks the
    ''' current record.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail row for the current key. It is fetched again on each move and stays bound only long
    ''' enough to copy values into the controls.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Data source of FlatComboBox1. It is replaced on every Limpiar through CargarCargo.
    ''' </summary>
    Dim dtCargarCargos As DataTable
    ''' <summary>
    ''' Report order passed to informe.infPais. It is 0 unless the right-click prompt on cmdReporte
    ''' received "2", which makes it 1.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names kept from Configuraciones so that _Closing can write the same values back to
    ''' their entries.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-form settings from the configuration/Usuario section of ElriVo.xml. An add entry
    ''' keyed by the form's Name sets the window state: "1" maximises and any other value restores
    ''' normal. Entries keyed Name+"Color1" and Name+"Color2" hold colour names. For example, with
    ''' Name "Empleado2", key "Empleado2Color1" with value "Blue" sets TopLeftColor to Blue.
    ''' </summary>
    Private Sub Configuraciones()
        'Traer si el formulario debe estar o no maximizado
        Dim CodEnsamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim Ubicacion As String = CodEnsamblado.Location
        Dim CarpetaEnsamblado As String = Ubicacion
        CarpetaEnsamblado = Path.GetDirectoryName(Ubicacion)
        ' ElriVo.xml must sit in the assembly's folder; XmlDocument.Load throws if it is missing,
        ' and this makes the form's Load handler fail.
        Dim archivo As New FileInfo(CarpetaEnsamblado + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(archivo.FullName)
        Dim Config As XmlNode
        ' Every add element must carry key and value attributes, because GetNamedItem returns
        ' Nothing for a missing one and reading its Value then throws. Child nodes of other kinds
        ' are passed over.
        For Each Config In doc("configuration")("Usuario")
            If Config.Name = "add" Then
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Config.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(Config.Attributes.GetNamedItem("value").Value.ToString)
                    Color1 = Config.Attributes.GetNamedItem("value").Value.ToString
                End If
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(Config.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = Config.Attributes.GetNamedItem("value").Value.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It writes "1" or "0" for the current window state and the
    ''' remembered colour names into the matching add entries. Only existing entries are updated and
    ''' none are created, so a form with no entries in the file keeps no settings.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Dejar predeterminado que el formulario debe estar o no maximizado
        Dim CodEnsamblado As Assembly = Assembly.GetExecutingAssembly() 'Coloco en CodEnsamblado todos los datos del ensamblado
        Dim Ubicacion As String = CodEnsamblado.Location 'Obtengo la ruta del ejecutable
        Dim CarpetaEnsamblado As String = Ubicacion 'String para almacenar la carpeta del ensamblado
        CarpetaEnsamblado = Path.GetDirectoryName(Ubicacion) 'Obtengo el nombre de la carpeta.
        Dim archivo As New FileInfo(CarpetaEnsamblado + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(archivo.FullName)
        Dim Config As XmlNode
        For Each Config In doc("configuration")("Usuario")
            If Config.Name = "add" Then
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Config.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Config.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Config.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Config.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, and the other forms' entries loaded above go back out
        ' unchanged.
        doc.Save(archivo.FullName) 'Guardo los cambios
    End Sub

    ''' <summary>
    ''' Wired to KeyPress in Texto rather than through Handles. Character 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Salir con Escape
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode. It is used by _Load, and by Grabar and Cancelar to leave editing.
    ''' </summary>
    Private Sub HabilitarBotones()
        'Habilitar botones para iniciar una nueva operacion de ingreso de datos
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
    ''' Exact inverse of HabilitarBotones, used by Nuevo and Modificar so that navigation, search or
    ''' delete cannot change the record while an edit is pending.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        'Deshabilitar botones para iniciar una nueva operacion de ingreso de datos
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
    ''' Binds the row at the current position only after a reload, then clears the flag, so repeated
    ''' navigation clicks reuse the same table. dtCodigo must already exist before Rows.Clear, which
    ''' Texto ensures.
    ''' </summary>
    Private Sub VerificarDatos()
        'Buscar Datos en la tabla 
        If CargarDatos = True Then
            'Verificamos si se tiene que cargar datos de lo contrario no hace nada
            dtCodigo.Rows.Clear()
            ' A new table object replaces the old one, so BindingContext creates a fresh
            ' CurrencyManager for it, starting at position 0.
            dtCodigo = SentEmpleado2.DsRecorrerCodigo(EmpCodigo)
            'Asignar Dabases a la tabla
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Prepares the form for a new entry. A Tag of 0 marks that no record is loaded, which Eliminar
    ''' checks. Setting SelectedIndex to 0 throws when the cargo list is empty, and the Try discards
    ''' that and any other failure in reloading the list.
    ''' </summary>
    Private Sub Limpiar()
        '' se limpian los campos
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Try
            CargarCargo()
            Me.FlatComboBox1.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Refills the combo from SentEmpleado2.Cargos for EmpCodigo. SelectedValue comes from the
    ''' CODIGO column, and Grabar sends it as the cargo.
    ''' </summary>
    Private Sub CargarCargo()
        If dtCargarCargos.Rows.Count > 0 Then
            dtCargarCargos.Rows.Clear()
        End If
        dtCargarCargos = SentEmpleado2.Cargos(EmpCodigo)
        Me.FlatComboBox1.DataSource = dtCargarCargos
        Me.FlatComboBox1.ValueMember = "CODIGO"
        Me.FlatComboBox1.DisplayMember = "DESCRIPCION"
    End Sub

    ''' <summary>
    ''' Must run first in _Load, because it creates the three tables that VerificarDatos,
    ''' CargarCargo and AsignarDataBinds clear before replacing them.
    ''' </summary>
    Private Sub Texto()
        'Inicia las variables de fetchs
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtCargarCargos = New DataTable("CARGO")

        'Dar formato al formulario
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Cargo"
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

        'Con la propiedad KeyPreview del Formulario en True
        'se puede presionar la tecla Escape y salir 
        '=====================================================================
        AddHandler Me.KeyPress, AddressOf Salir
        '=====================================================================

    End Sub

    ''' <summary>
    ''' Order matters here. Texto creates the tables that Limpiar and VerificarDatos use,
    ''' Configuraciones throws if ElriVo.xml is absent, and VerificarDatos runs last with
    ''' CargarDatos still True so the first record is shown.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()

        'Activar Eventos
        AsignarEventos(Me) 'Funcion para Eventos Generalizados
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
        infPais()
    End Sub

    ''' <summary>
    ''' Starts an insert. Limpiar leaves Tag at 0, and cmdGrabar keeps the "&amp;Grabar" caption
    ''' that Grabar reads as insert mode.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Starts editing the shown record. The code is locked, and the caption "&amp;Grabar Mod."
    ''' switches Grabar to the modify path, which uses the key held in TextBox1.Tag.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Requires a non-blank code and description, then inserts or modifies depending on cmdGrabar's
    ''' caption. On failure it shows a message and returns with the form still in edit mode, so the
    ''' user can correct the data and retry. On success it returns to browse mode and sets
    ''' CargarDatos.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
        Else
            If TextBox2.Text.Trim = "" Then
                Mensaje("Ingrese una Descripción", Nothing)
                TextBox2.Focus()
            Else
                ' The button caption doubles as the mode flag, so changing the text set in Texto
                ' or Modificar changes which branch runs.
                If cmdGrabar.Text = "&Grabar" Then
                    If SentEmpleado2.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, FlatComboBox1.SelectedValue) = True Then
                        Mensaje("Registro guardado correctamente", Nothing)
                    Else
                        Mensaje("El registro no se ha guardado", Nothing)
                        Exit Sub
                    End If
                Else
                    ' Val is needed because Tag holds an Object: the key bound by AsignarDataBinds
                    ' or the one stored by Buscar.
                    If SentEmpleado2.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, FlatComboBox1.SelectedValue) = True Then
                        Mensaje("Registro Modificado", Nothing)
                    Else
                        Mensaje("Registro No se Modifico", Nothing)
                        Exit Sub
                    End If
                End If

                TextBox1.ReadOnly = False
                HabilitarBotones()
                cmdNuevo.Focus()
                CargarDatos = True
                ' After a modify, the record stays on screen and only the caption is reset. The
                ' key list reloads on the next navigation, because CargarDatos is now True.
                If cmdGrabar.Text = "&Grabar Mod." Then
                    cmdGrabar.Text = "&Grabar"
                Else
                    Limpiar()
                    VerificarDatos()
                    ' VerificarDatos bound position 0 of the fresh table, so the position moves to
                    ' Count - 1 and the detail is bound again. With 5 keys it lands on index 4.
                    BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
                    AsignarDataBinds()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. After a cancelled modify, the edited text stays in the
    ''' controls until the next navigation rebinds them. After a cancelled insert, the form is
    ''' cleared and the key list is reloaded.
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
    ''' A Tag of 0, as set by Limpiar, means no record is loaded, so nothing happens. Otherwise
    ''' frmMensaje asks for confirmation, and only a Yes result calls SentEmpleado2.Eliminar. After
    ''' success the form is cleared and the key list is reloaded from its first record.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) = 0 Then

        Else
            Dim mens As New frmMensaje
            mens.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            mens.ShowDialog()
            If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
                If SentEmpleado2.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each move calls VerificarDatos first, so any pending reload happens before the position is
    ''' set.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' CurrencyManager keeps Position within 0..Count-1, so Anterior on the first record and
        ' Siguiente on the last leave the position where it is.
        BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared search on table EMPLEADO2 with its description, key and number columns,
    ''' then reads the chosen key from Campo_clave_tablas, where 0 means nothing was picked. Storing
    ''' the key in Tag makes Modificar and Eliminar act on the found record.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("EMPLEADO2", "DESEMPLEADO2", "CODEMPLEADO2", "NUMEMPLEADO2", "Buscar Empleado", "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Removes every binding from the form and the three data controls, so the copied values remain
    ''' as plain property values and later typing does not flow back into the tables.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        FlatComboBox1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Copies the current record into the controls in two steps. The Tag binding to dtCodigo picks
    ''' up the key at the current position, and that key fetches the detail row through
    ''' DsRecorrerDescripcion. Binding TextBox1, TextBox2 and the combo's Tag to that row then fills
    ''' them. The combo is selected by the cargo key, or left with no selection when the key is 0,
    ''' and all bindings are removed again.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODEMPLEADO2"))
        dtDescripcion.Rows.Clear()
        ' Val turns the bound Object in Tag into the numeric key the query takes.
        dtDescripcion = SentEmpleado2.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEMPLEADO2"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESEMPLEADO2"))
        FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCARGO"))

        If Not Val(FlatComboBox1.Tag) = 0 Then
            FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
        Else
            FlatComboBox1.SelectedIndex = -1
        End If

        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but for a key chosen by Buscar, so dtCodigo and its position stay
    ''' untouched.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentEmpleado2.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEMPLEADO2"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESEMPLEADO2"))
        FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCARGO"))

        If Not Val(FlatComboBox1.Tag) = 0 Then
            FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
        Else
            FlatComboBox1.SelectedIndex = -1
        End If
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Drops any character not found in StringCadena by marking it handled. Enter moves on to the
    ''' description only if Chr(13) is itself in StringCadena.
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
    ''' Same filter as the code box, but Enter moves focus to the save button.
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
    ''' With only two fields, both Up and Down switch focus to the other one.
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
    ''' Runs each time focus leaves the code box, passing the save button, both boxes, and the table
    ''' and column names to funcion.crear_validated_codigo, then shows its result.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODEMPLEADO2", "EMPLEADO2", "NUMEMPLEADO2", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Fills the report with informe.infPais in the order chosen by tipo, hides the group tree and
    ''' opens the viewer maximised and non-modal through Show.
    ''' </summary>
    Private Sub infPais()
        Ver = New VerInformes
        reporte = New Reportes.infPais
        reporte.SetDataSource(informe.infPais(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    ''' <summary>
    ''' Right-click only. A left click still raises Click and prints in the current order. Entering
    ''' "2" sets tipo to 1, and any other answer, including a cancelled prompt, resets it to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Dato As String = InputBox("Ingrese el orden del reporte" & vbNewLine & "1 Orden Alfabético" & vbNewLine & "2 Orden Numerico")
            If Dato = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
End Namespace
