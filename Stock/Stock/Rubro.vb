' A Windows Forms screen for browsing and editing Rubro records of the current company (EmpCodigo)
' through the sentrubro data object, with a diagonal gradient background. On load it styles the
' controls, reads window state and colours from ElriVo.xml, and loads the list of codes into ds.
' Navigation moves the "Table" position of ds, which the hidden TextBox4 follows through its
' binding. AsignarDataBinds then fetches that code's number and description into TextBox1 and
' TextBox2. New and Modificar share one save button whose caption decides between insert and
' update, and Closing writes the window state and colours back to the XML file.
Namespace stock
Partial Public Class Rubro
    Dim sentrubro As New SentRubro.Rubro
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' Set to True to make the next VerificarDatos reload ds from the database; VerificarDatos
    ''' clears it so repeated navigation reuses the loaded list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the single-record result for the current code; it is replaced on each AsignarDataBinds
    ''' or AsignarDataBindsBuscar call.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured in ColorChanged and written to ElriVo.xml by Rubro_Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' The loaded code list, scanned by Buscar to find the row position of a searched key.
    ''' </summary>
    Dim dtCodigo As DataTable

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so OnPaintBackground draws the gradient with the new colours.
        Me.Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brochaFondo As Brush
        Try
            ' Fills the client area from TopLeftColor to BottomRightColor along the top-left to
            ' bottom-right diagonal; the empty Catch drops errors such as those from an empty
            ' client rectangle when the window is minimized.
            brochaFondo = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brochaFondo, Me.ClientRectangle)
        Catch
        Finally
            If Not brochaFondo Is Nothing Then
                brochaFondo.Dispose()
            End If
        End Try
    End Sub

    Private Sub Rubro_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient depends on the client size, so a resize must repaint the whole background.
        Me.Refresh()
    End Sub

    '******************************************************************************************
    '*** Configuraciones del Formulario
    '******************************************************************************************
    Public Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyfile As String = assembly.Location
        Dim sPath As String = assemblyfile
        sPath = System.IO.Path.GetDirectoryName(assemblyfile)
        ' ElriVo.xml is read from the folder of the executing assembly, not from the current
        ' directory.
        Dim f1 As New System.IO.FileInfo(sPath + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities.
        doc.XmlResolver = Nothing
        Dim node As System.Xml.XmlNode
        doc.Load(f1.FullName)
        'Obtener todas las configuraciones
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Rubro" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RubroColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "RubroColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub Rubro_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Mirrors Configuraciones: it finds the same "add" entries and overwrites their values
        ' before saving the file in place. Only keys that already exist are updated; none are
        ' added.
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyfile As String = assembly.Location
        Dim sPath As String = assemblyfile
        sPath = System.IO.Path.GetDirectoryName(assemblyfile)
        Dim f1 As New System.IO.FileInfo(sPath + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        Dim node As System.Xml.XmlNode
        doc.Load(f1.FullName)
        'Obtener todas las configuraciones
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Rubro" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RubroColor1" Then
                    ' Color1 and Color2 come only from ColorChanged, so these entries receive
                    ' whatever that handler last stored.
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "RubroColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        doc.Save(f1.FullName)
    End Sub
    '******************************************************************************************
    '*** Fin configuraciones del Formulario
    '******************************************************************************************
    Private Sub AsignarEventos(ByVal elControl As Control) 'Procedimiento de seteo controles
        ' Styles only the direct children of elControl, because Controls is not walked
        ' recursively. Type names are matched exactly, so subclasses with other names are skipped.
        ' Font sizes are the global TAMANO values plus 0.25, for example TAMANO1 = 8 gives 8.25
        ' points.
        Dim sentFuncion As New Funcion.Funcion
        Dim TamanoFuente1 As Single = CDbl(TAMANO1) + 0.25
        Dim TamanoFuente2 As Single = CDbl(TAMANO2) + 0.25
        Dim TamanoFuente3 As Single = CDbl(TAMANO3) + 0.25
        Dim TamanoFuente4 As Single = CDbl(TAMANO4) + 0.25
        Dim ctrl As Control
        For Each ctrl In elControl.Controls
            ' Every direct child gets the Escape handler, whether or not it matches a styling
            ' branch below.
            AddHandler ctrl.KeyPress, AddressOf Salir 'Evento keypress escape
            'PARA TEXTBOX, RADIO BUTTON
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            'PARA LABEL, GROUPBOX
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            'PARA CHECKBOX
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            'PARA BUTTON
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    'Tecla ESC
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape.
        Dim c As Short = Asc(e.KeyChar)
        If c = 27 Then
            Me.Close()
        End If
    End Sub

    '******************************************************************************************
    '*** Control de los Botones
    '******************************************************************************************
    Public Sub HabilitarBotones() 'Procedimiento que Habilita o Deshabilita Botones
        ' Browse state: save and cancel are off and everything else is on; DeshabilitarBotones is
        ' the exact inverse for edit mode.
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
    Public Sub DeshabilitarBotones() 'Procedimiento que Habilita o Deshabilita Botones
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
    '******************************************************************************************
    '*** Fin del control de los Botones
    '******************************************************************************************
    '******************************************************************************************
    '*** Mensajes
    '******************************************************************************************
    'Gestor de mensajes
    Public Sub Mensaje(ByVal mensaje_desplegar As String) 'Procedimiento recuperador de mensajes
        ' The string "0" means there is nothing to show, which lets callers such as
        ' TextBox1_Validated pass a result straight through.
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    '******************************************************************************************
    '*** Fin Mensajes
    '******************************************************************************************
    '******************************************************************************************
    '*** Metodos del Formulario
    '******************************************************************************************
    Public Sub VerificarDatos()
        ' The list is fetched only when CargarDatos is True. Callers that change data set the flag
        ' first so the next call reloads and rebinds from the current position.
        If CargarDatos = True Then
            ds.Clear()
            ds = sentrubro.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
            dtCodigo = ds.Tables("table")
        End If
    End Sub
    ''' <summary>
    ''' Clearing TextBox4 also clears the code that Eliminar checks, so no record can be deleted
    ''' until the boxes are filled again.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
    End Sub
    '******************************************************************************************
    '*** Fin Metodos del Formulario
    '******************************************************************************************
    Public Sub texto()
        ' Besides captions, this sets cmdGrabar to "&Grabar", which Grabar and Cancelar read as
        ' the insert mode marker. TextBox4 is hidden because it only carries the bound code.
        Me.Text = PRODUCTO3
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        TextBox4.Visible = False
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
    ''' Order matters: controls are styled before captions and settings are applied, and
    ''' VerificarDatos runs last so the first record fills the boxes after the buttons are in browse
    ''' state.
    ''' </summary>
    Private Sub Rubro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        cmdNuevo.Focus()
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

    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    Public Sub Modificar()
        Try
            ' The code stays fixed during an edit; Grabar and Cancelar make it writable again.
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            ' This caption is the only marker of edit mode; Grabar and Cancelar compare against it
            ' to choose update over insert.
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    Public Sub Grabar()
        ' Code and description are required; on an empty one a message is shown, focus moves to
        ' that box, and the form stays in edit state.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            TextBox1.Focus()
        Else
            If TextBox2.Text.Trim = "" Then
                Mensaje("Debe cargar una descripción")
                TextBox2.Focus()
            Else
                ' The two caption checks are separate Ifs, but only one can match because the
                ' caption is not changed between them.
                If cmdGrabar.Text = "&Grabar" Then
                    If sentrubro.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                        Mensaje("Registro guardado correctamente")
                    Else
                        Mensaje("El registro no se ha guardado")
                        ' A failed insert clears the boxes, yet execution still falls through to
                        ' the reload below, so the form returns to browse state either way.
                        Me.Limpiar()
                    End If
                End If
                If cmdGrabar.Text = "&Grabar Mod." Then
                    If sentrubro.Modificar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                        Mensaje("Registro Modificado")
                    Else
                        Mensaje("Registro No se Modifico")
                    End If
                End If
                TextBox1.ReadOnly = False
                HabilitarBotones()
                cmdNuevo.Focus()
                ' After an update the caption is simply reset. After an insert the list is
                ' reloaded, positioned on its last row and the boxes are refilled.
                If cmdGrabar.Text = "&Grabar Mod." Then
                    cmdGrabar.Text = "&Grabar"
                Else
                    CargarDatos = True
                    Limpiar()
                    VerificarDatos()
                    BindingContext.Item(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
                    AsignarDataBinds(ds)
                End If
            End If
        End If
    End Sub

    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' In edit mode the boxes still show the record, so only the caption is reset. In new mode
        ' they were cleared, so the list is reloaded to show a record again.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            CargarDatos = True
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Public Sub Eliminar()
        ' TextBox4 holds the code bound from ds. Val gives 0 for an empty or non-numeric text, so
        ' no confirmation dialog appears when no record is shown.
        If Val(TextBox4.Text) <> 0 Then
            Dim mensajeEliminar As New frmMensaje
            mensajeEliminar.lblMensaje.Text = "Esta seguro de eliminar el Rubro " + TextBox2.Text + "?"
            mensajeEliminar.ShowDialog()
            ' Deletion runs only on a Yes answer; the dialog is disposed whatever the answer.
            If mensajeEliminar.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentrubro.Eliminar(CLng(TextBox4.Text)) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            mensajeEliminar.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' All four navigation methods call VerificarDatos first so ds is loaded. They then move the
    ''' "Table" position, which updates TextBox4 through its binding, and AsignarDataBinds fetches
    ''' the details for the new code.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext.Item(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext.Item(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        BindingContext.Item(ds, "Table").Position = BindingContext.Item(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Buscar()
        ' Buscar_Tabla_Ultimo is given the table, description, code and number column names plus a
        ' dialog title; the chosen key is read afterwards from Campo_clave_tablas, where 0 means
        ' nothing was picked.
        Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Tipo de Prenda", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            CargarDatos = True
            VerificarDatos()
            ' The boxes are filled directly from the key before the list position is synchronised
            ' below.
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
            Dim i As Integer = 0
            Dim Conta As Integer = dtCodigo.Rows.Count
            ' Finds the row whose CODRUBRO matches the key. With 3 rows and a match in the second,
            ' the loop exits at i = 2 and the position becomes 1. With no match the loop ends at i
            ' = 4; with an empty table it never runs and i stays 1. In both of those cases i
            ' exceeds Conta.
            For i = 1 To Conta
                If dtCodigo.Rows(i - 1)("CODRUBRO") = Campo_clave_tablas Then
                    Exit For
                End If
            Next
            Me.BindingContext(ds, "Table").Position = i - 1
            ' When the key was not found, the boxes are refilled from the record at the current
            ' position instead of the searched key.
            If i > Conta Then
                AsignarDataBinds(ds)
            End If
        End If
    End Sub

    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        ' TextBox4 stays bound to ds so it tracks the list position; TextBox1 and TextBox2 take
        ' their text from DsMover, queried by that code (Val makes a blank code 0).
        TextBox4.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.codRUBRO"))
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentrubro.DsRecorrerDescripcion(CLng(Val(TextBox4.Text)), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMRUBRO"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DesRUBRO"))
        ' Removing the bindings right after adding them leaves the values already pushed into the
        ' boxes, without tying them to DsMover, so that edits do not write back into it.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Same as the DsMover part of AsignarDataBinds, but queried by an explicit key instead of
    ''' TextBox4, so the list position is not needed.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentrubro.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMRUBRO"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DesRUBRO"))
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        ' Only characters found in StringCadena are accepted; anything else is swallowed by
        ' marking the event handled. Enter moves on to the description only when code 13 is itself
        ' in StringCadena.
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox2.Focus()
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                ' Enter goes to the save button while editing, otherwise back to Nuevo.
                If cmdGrabar.Enabled = True Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down both jump to the other box, since there are only two editable fields.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Passes the save button, both boxes and the table and column names to
        ' crear_validated_codigo. Its returned text is shown unless it is "0".
        Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODRUBRO", "RUBRO", "NUMRUBRO", EmpCodigo))
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeRubro()
    End Sub

    Private Sub InformeRubro()
        ' The listing title is built from the form caption set in texto.
        VerListado(informe.infRubro(1, "Listado de " & Me.Text))
    End Sub
End Class
End Namespace
