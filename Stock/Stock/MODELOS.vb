' Maintains the MODELOS table rows of the current company (Principal.EmpCodigo). The form loads
' the list of record keys into ds, then for the current row fetches that record's number and
' description into DsMover, which the two text boxes are bound to; the navigation buttons move
' through ds and rebind. New, Modify and Save share the estado flag and the Save button's caption
' to choose between insert and update, and HabilitarBotones/DeshabilitarBotones switch between
' browse and edit mode. Window state and the two gradient colours are read from ElriVo.xml on load
' and written back to it when the form closes.
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class MODELOS
    Inherits System.Windows.Forms.Form
    Dim max As New Funcion.Funcion
    Private fecha As New Funcion.Funcion
    ''' <summary>
    ''' Used for the duplicate-number checks in Grabar and TextBox1_Leave.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Supplies the key list, the single-record DataSet and the insert, update and delete calls.
    ''' </summary>
    Dim modelosDatos As New SentModelos.Modelos
    ''' <summary>
    ''' 0 while entering a new record, 1 after Limpiar, 2 while modifying; Grabar and TextBox1_Leave
    ''' branch on it.
    ''' </summary>
    Dim estado As Integer = 0
    ''' <summary>
    ''' Its Conectar is called in _Load just before the first data load.
    ''' </summary>
    Dim conectar As New Funcion.Funcion

    Dim cnn As New SqlClient.SqlConnection
    Private ann As New Funcion.Sistema
    ''' <summary>
    ''' While True, the next VerificarDatos refetches the key list; it starts True so the first
    ''' navigation or load fills ds.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the list of keys (CODMODELOS) for the company; BindingContext on its "Table" gives the
    ''' current position.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Holds only the record currently shown, refetched by key on every move or search.
    ''' </summary>
    Private DsMover As New DataSet

    ''' <summary>
    ''' Colour names kept for _Closing to write back; only ColorChanged assigns them.
    ''' </summary>
    Private color1, color2 As String
    ''' <summary>
    ''' Refresh repaints the gradient with the new colour, and the names are stored in the form
    ''' Color.FromName reads back in Configuraciones.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor;
    ''' the empty Catch leaves the background unpainted if the brush or fill throws, for example for
    ''' a zero-size client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is released in Finally so it is disposed whether or not the fill
            ' succeeded.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to the client rectangle, so every resize needs a full repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Sets the popup's title, text and display options; validation and save results throughout the
    ''' form are reported through this routine.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        Me.WinPopup1.WinPopupTitulo = "ElriVo Stock"
        Me.WinPopup1.WinPopupMensaje = mensaje_desplegar

        Me.WinPopup1.WinPopupAutoHide = True
        Me.WinPopup1.WinPopupGosthSpeed = 25
        Me.WinPopup1.WinPopupAutoShow = True
        Me.WinPopup1.WinPopupGosth = True

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. The file must have a configuration/Usuario
    ''' section of add elements with key and value attributes, or Load fails on opening.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked for in the folder of the running assembly, for example a
        ' program in C:\App gives C:\App\ElriVo.xml.
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim ruta As String = asm.Location
        Dim archConfig As String = ruta
        archConfig = Path.GetDirectoryName(ruta)
        Dim ArchConfigXML As New FileInfo(archConfig + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(ArchConfigXML.FullName)
        ' Only add elements are read; each needs both key and value attributes, because
        ' GetNamedItem returns Nothing for a missing one and reading its Value then throws.
        For Each atributo As XmlNode In xmlDoc("configuration")("Usuario")
            If atributo.Name = "add" Then
                If atributo.Attributes.GetNamedItem("key").Value = "ModelosEstado" Then
                    ' Only the exact text "1" maximises; any other value gives a normal window.
                    If atributo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If atributo.Attributes.GetNamedItem("key").Value = "ModelosColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(atributo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If atributo.Attributes.GetNamedItem("key").Value = "ModelosColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(atributo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next
    End Sub
    ''' <summary>
    ''' Rewrites the same three keys Configuraciones reads; only existing add entries are updated,
    ''' so a key absent from the file is never created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim ruta As String = asm.Location
        Dim archConfig As String = ruta
        archConfig = Path.GetDirectoryName(ruta)
        Dim ArchConfigXML As New FileInfo(archConfig + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(ArchConfigXML.FullName)
        For Each atributo As XmlNode In xmlDoc("configuration")("Usuario")
            If atributo.Name = "add" Then
                If atributo.Attributes.GetNamedItem("key").Value = "ModelosEstado" Then
                    ' Minimised counts as not maximised and is saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        atributo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        atributo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If atributo.Attributes.GetNamedItem("key").Value = "ModelosColor1" Then
                    ' Stores the name last recorded by ColorChanged.
                    atributo.Attributes.GetNamedItem("value").Value = color1
                End If
                If atributo.Attributes.GetNamedItem("key").Value = "ModelosColor2" Then
                    atributo.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next
        ' Overwrites the settings file in place, so other entries in it are kept as loaded.
        xmlDoc.Save(ArchConfigXML.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Esc (character code 27); it is not wired by a Handles clause here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim t As Int16
        t = Asc(e.KeyChar)
        If t = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: everything but Save and Cancel is enabled.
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
    End Sub
    ''' <summary>
    ''' Edit mode: only Save and Cancel stay active, so navigation and search cannot rebind the text
    ''' boxes while a record is being entered or changed.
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
    End Sub
    ''' <summary>
    ''' Lazy reload: the key list is fetched only when CargarDatos is set, then the flag is cleared
    ''' so later moves reuse it until a save, cancel or delete sets it again.
    ''' </summary>
    Private Sub VerificarDatos()
        If Me.CargarDatos Then
            Me.ds.Clear()
            Me.ds = Me.modelosDatos.DsRecorrerCodigo(Principal.EmpCodigo)
            ' Rebinding is needed after replacing ds, because the old bindings still point at the
            ' previous DataSet.
            Me.AsignarDataBinds()
            Me.CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Two-step binding: Tag is bound to CODMODELOS of the current ds row, that key is read back
    ''' from Tag to fetch the record into DsMover, and the text boxes are bound to DsMover; Tag must
    ''' be bound before Val reads it.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox1.DataBindings.Add(New Binding("TAG", Me.ds, "Table.CODMODELOS"))
        DsMover.Dispose()
        DsMover.Clear()
        ' Val gives 0 for a Tag with no leading digits, and that key is then requested.
        DsMover = modelosDatos.DsRecorrerDescripcion(CType(Val(TextBox1.Tag), Long))
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.NUMMODELOS"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.DESMODELOS"))
        ' Trimming after binding removes padding from the fetched values before they are shown.
        Me.TextBox1.Text = Me.TextBox1.Text.Trim
        Me.TextBox2.Text = Me.TextBox2.Text.Trim
    End Sub
    ''' <summary>
    ''' Removes the bindings of the form itself and of both text boxes.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
    End Sub
    Private Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        ' Marks the form as neither inserting nor modifying; Nuevo sets estado back to 0 after
        ' calling this.
        estado = 1
    End Sub
    Private Sub Texto()
        Label1.Text = "Código:"
        Label2.Text = "Descripcion"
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
    ''' Order of startup: style the controls, set captions, clear, apply saved window settings,
    ''' enter browse mode, connect, then load and show the first record.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        HabilitarBotones()
        conectar.Conectar()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, matched by type name, with fonts 0.25 pt
    ''' larger than the configured sizes; for example TAMANO1 = 8 gives 8.25 pt for text boxes.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcionColores As New Funcion.Funcion
        Dim tamaño1 As Single = Principal.TAMANO1 + 0.25
        Dim tamaño2 As Single = Principal.TAMANO2 + 0.25
        Dim tamaño3 As Single = Principal.TAMANO3 + 0.25
        Dim tamaño4 As Single = Principal.TAMANO4 + 0.25
        Dim contenido As System.Windows.Forms.Control
        For Each contenido In elControl.Controls

            If contenido.GetType.Name = "TextBox" Or contenido.GetType.Name = "RadioButton" Or
                contenido.GetType.Name = "TxtConta" Or
                contenido.GetType.Name = "ComboBox" Or
                contenido.GetType.Name = "CheckedListBox" Then
                contenido.Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The fore colour is built from the red, green and blue parts that ColorRed,
                ' ColorGreen and ColorBlue take from the configured colour value.
                contenido.ForeColor = System.Drawing.Color.FromArgb(funcionColores.ColorRed(Principal.CONCOLOR1), funcionColores.ColorGreen(Principal.CONCOLOR1), funcionColores.ColorBlue(Principal.CONCOLOR1))
            End If
            If contenido.GetType.Name = "Label" Or
               contenido.GetType.Name = "GroupBox" Then
                contenido.Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                contenido.ForeColor = System.Drawing.Color.FromArgb(funcionColores.ColorRed(Principal.CONCOLOR2), funcionColores.ColorGreen(Principal.CONCOLOR2), funcionColores.ColorBlue(Principal.CONCOLOR2))
            End If
            ' Check boxes share the text box font size but take the fourth colour.
            If contenido.GetType.Name = "CheckBox" Then
                contenido.Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                contenido.ForeColor = System.Drawing.Color.FromArgb(funcionColores.ColorRed(Principal.CONCOLOR4), funcionColores.ColorGreen(Principal.CONCOLOR4), funcionColores.ColorBlue(Principal.CONCOLOR4))
            End If

            ' Buttons use the third size and the third colour.
            If contenido.GetType.Name = "Button" Then
                contenido.Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                contenido.ForeColor = System.Drawing.Color.FromArgb(funcionColores.ColorRed(Principal.CONCOLOR3), funcionColores.ColorGreen(Principal.CONCOLOR3), funcionColores.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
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

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infModelos()
    End Sub
    ''' <summary>
    ''' Starts a new record: estado is set to 0 after Limpiar, which sets it to 1, so the duplicate
    ''' check in TextBox1_Leave and Grabar applies.
    ''' </summary>
    Private Sub Nuevo()
        Try


            ' Bindings are removed first so the emptied boxes are not tied to the record that was
            ' being shown.
            Me.TextBox1.DataBindings.Clear()
            Me.TextBox2.DataBindings.Clear()
            Limpiar()
            DeshabilitarBotones()
            estado = 0
            TextBox1.Focus()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The "&amp;Grabar Mod." caption together with estado 2 is what sends Grabar down the update
    ''' path.
    ''' </summary>
    Private Sub Modificar()
        Try
            estado = 2
            Me.TextBox2.Focus()
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The Save button's caption chooses the action: "&amp;Grabar" inserts, with a duplicate check
    ''' only when estado is 0, and "&amp;Grabar Mod." with estado 2 updates the record whose key is
    ''' in TextBox1.Tag; afterwards the key list is reloaded and browse mode restored.
    ''' </summary>
    Private Sub Grabar()
        ' A blank description stops the save and leaves the form in edit mode.
        If TextBox2.Text.Length = 0 Then
            Mensaje("El código no puede quedar en blanco!!!")
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' AndAlso skips the database check unless the form is inserting.
            If estado = 0 AndAlso sentFuncion.Validar_Tabla("CODMODELOS", "MODELOS", "NUMMODELOS", TextBox1.Text, Principal.EmpCodigo) Then
                Mensaje("Codigo ya existe")
                TextBox1.Focus()
                Exit Sub
            End If
            Dim codRetorno As Integer = modelosDatos.Insertar(TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo)

            Mensaje("Registro guardado correctamente")
        End If

        ' The update uses the key left in TextBox1.Tag by AsignarDataBinds or
        ' AsignarDataBindsBuscar.
        If cmdGrabar.Text = "&Grabar Mod." And estado = 2 Then

            If modelosDatos.Modificar(CType(Val(TextBox1.Tag), Long), TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Mensaje("Registro Modificado")
                ' The caption goes back to "&Grabar" only when the update reports success.
                cmdGrabar.Text = "&Grabar"
            Else
                Mensaje("Registro no se ha modificado")
            End If
        End If
        ' Forcing a reload replaces ds, so the binding starts again on the first row of the
        ' refreshed list.
        Limpiar()
        Me.CargarDatos = True
        VerificarDatos()
        HabilitarBotones()
    End Sub

    ''' <summary>
    ''' Discards the entry by restoring the caption, clearing the boxes and reloading the first
    ''' record.
    ''' </summary>
    Private Sub Cancelar()
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        End If
        Limpiar()
        cmdNuevo.Focus()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Asks for confirmation in a modal frmMensaje and deletes only on Yes, using the key in
    ''' TextBox1.Tag.
    ''' </summary>
    Private Sub Eliminar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Esta seguro de eliminar?"
        msg.ShowDialog()

        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If modelosDatos.Eliminar(CType(Val(TextBox1.Tag), Long), TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Limpiar()
                Me.CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If

        End If
        ' The dialog is disposed only after its DialogResult has been read.
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' The navigation routines move the position on ds "Table" and then rebind; the currency
    ''' manager keeps the position within 0 to Count-1, so Anterior on the first row stays there.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(ds, "Table").Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        ' With 5 rows and position 4, adding 1 is held at 4, so the last record stays shown.
        BindingContext(ds, "Table").Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        ' For 5 rows, Count - 1 gives position 4.
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the search form filled with key, number and description of the company's MODELOS rows;
    ''' on OK the chosen record is shown, but the position in ds is not moved, so navigation resumes
    ''' from the earlier row.
    ''' </summary>
    Private Sub Buscar()
        Dim c1 As String = "DESMODELOS"
        Dim frmb As New Buscar
        Dim sentfunc As New Funcion.Funcion
        frmb.Text = "Modelos"
        frmb.Cargar_Datos(sentfunc.Buscar("CODMODELOS", "NUMMODELOS", c1, "MODELOS", Principal.EmpCodigo, 1))
        frmb.ShowDialog()
        If frmb.DialogResult = Windows.Forms.DialogResult.OK Then

            Dim r As parametros
            r = frmb.ResultadoBusqueda
            ' The chosen CodBuscar also goes to AsignarDataBindsBuscar as the key; the text set
            ' here is replaced by the binding.
            Me.TextBox1.Text = r.CodBuscar
            AsignarDataBindsBuscar(r.CodBuscar)
        End If
        frmb.Dispose()
    End Sub
    ''' <summary>
    ''' Same binding as AsignarDataBinds but with the key given directly; storing it in Tag makes
    ''' Modificar and Eliminar act on the found record.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.DsMover.Dispose()
        Me.DsMover.Clear()
        Me.DsMover = Me.modelosDatos.DsRecorrerDescripcion(parametro)
        Me.TextBox1.Tag = parametro.ToString()
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.NUMMODELOS"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.DESMODELOS"))
        Me.TextBox1.Text = Me.TextBox1.Text.Trim
        Me.TextBox2.Text = Me.TextBox2.Text.Trim
    End Sub
    ''' <summary>
    ''' Enter moves to the description box; character code 0 is marked handled and never reaches the
    ''' box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim t As Int16
        t = Asc(e.KeyChar)
        If t = 13 Then
            TextBox2.Focus()
        End If
        If t = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim t As Int16
        t = Asc(e.KeyChar)
        If t = 13 Then
            cmdGrabar.Focus()
        End If
        If t = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Numbers are stored in upper case; while entering a new record an existing number reports a
    ''' message and returns focus here.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        TextBox1.Text = TextBox1.Text.ToUpper
        If estado = 0 Then
            If sentFuncion.Validar_Tabla("CODMODELOS", "MODELOS", "NUMMODELOS", TextBox1.Text, Principal.EmpCodigo) Then
                Mensaje("Codigo ya existe")
                TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every exit from the description box, in browse mode too, and keeps focus until it
    ''' has text.
    ''' </summary>
    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        TextBox2.Text = TextBox2.Text.ToUpper
        If TextBox2.Text.Length = 0 Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox2.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>The list of the models, by number, in the report viewer.</summary>
    Private Sub infModelos()
        ' VerListado receives the report that informe.infModelos builds with argument 1 and the
        ' given title.
        VerListado(informe.infModelos(1, "Listado de Modelos"))
    End Sub
End Class
End Namespace
