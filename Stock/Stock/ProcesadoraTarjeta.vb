' Maintains records of the PROCESADORATARJETA table in a data-entry form whose buttons switch
' between a browse state and an edit state. SentFeriados supplies a list of record keys in
' dtCodigo. Each navigation step moves the binding position in that list, then fetches the one
' record's details into dtDescripcion and copies them into the text boxes. The CargarDatos flag
' keeps the key list lazy: saves, cancels and deletes set it, and the next VerificarDatos call
' refetches the list. Window state and the two gradient colours are read from and written back to
' ElriVo.xml beside the assembly.
Namespace Stock
Partial Public Class ProcesadoraTarjeta
    ''' <summary>
    ''' SentFeriados.Feriados makes every database call here: the key list, one record's details,
    ''' insert, modify and delete.
    ''' </summary>
    Dim SentFeriados As New SentFeriados.Feriados
    ''' <summary>
    ''' True means dtCodigo is stale. It starts True so that the first VerificarDatos during Load
    ''' fetches the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo holds the record keys (column CODIGO), and its BindingContext position marks the
    ''' current record; dtDescripcion holds the single record fetched for that key.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
#Region "Inicio"
    ''' <summary>
    ''' Colour names taken from the two pickers; _Closing writes them to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Refresh repaints through OnPaintBackground, so the new gradient shows at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the client area as a diagonal gradient from the top-left picker's colour to the
    ''' bottom-right picker's colour, in place of the default background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim LGBrush As System.Drawing.Brush
        ' Errors are swallowed so painting never throws; for example, a gradient brush cannot be
        ' built over a zero-size rectangle, as when the client area is empty.
        Try
            LGBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            ' LGBrush stays Nothing if the constructor threw, so it is disposed only when it was
            ' created.
            If Not LGBrush Is Nothing Then LGBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so every size change needs a full repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario, an
    ''' add element whose key equals the form name sets the window state: "1" means maximized and
    ''' anything else means normal. Keys with the suffixes Color1 and Color2 hold colour names for
    ''' the two pickers, e.g. key="ProcesadoraTarjetaColor1" value="Ivory". A missing file, a
    ''' missing configuration or Usuario node, or an add element without key or value raises an
    ''' exception here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensambladoActual As System.Reflection.Assembly
        Dim str_ubicacion As String
        ensambladoActual = System.Reflection.Assembly.GetExecutingAssembly()
        Dim str As String
        str_ubicacion = ensambladoActual.Location
        str = str_ubicacion
        ' Only the directory of the assembly is kept; ElriVo.xml is looked for there.
        str = System.IO.Path.GetDirectoryName(str_ubicacion)
        Dim ruta_local As IO.FileInfo
        ruta_local = New IO.FileInfo(str & "\ElriVo.xml")
        Dim appSettings As New Xml.XmlDocument
        With appSettings
            .Load(ruta_local.FullName)
            Dim Conexiones As Xml.XmlNode
            ' Nodes under Usuario other than add elements, such as XML comments, are skipped by
            ' the name check below.
            For Each Conexiones In appSettings.Item("configuration").Item("Usuario")
                If Conexiones.Name = "add" Then
                    ' The form's Name is the key prefix; for example, a form named
                    ' ProcesadoraTarjeta uses the keys ProcesadoraTarjeta,
                    ' ProcesadoraTarjetaColor1 and ProcesadoraTarjetaColor2.
                    If Conexiones.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        If Conexiones.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal
                        End If
                    End If
                    If Conexiones.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                        Me.TopLeftColor.Color = Drawing.Color.FromName(Conexiones.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                    If Conexiones.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                        Me.BottomRightColor.Color = Drawing.Color.FromName(Conexiones.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Rewrites only the add entries that already exist in ElriVo.xml. A key missing from the file
    ''' is never created, so that setting is not remembered.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The colour names are taken fresh from the pickers so the saved names match what is
        ' shown, whether or not ColorChanged has run.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
        Dim ensambladoActual As System.Reflection.Assembly
        Dim str_ubicacion As String
        ensambladoActual = System.Reflection.Assembly.GetExecutingAssembly()
        Dim str As String
        str_ubicacion = ensambladoActual.Location
        str = str_ubicacion
        str = System.IO.Path.GetDirectoryName(str_ubicacion)
        Dim ruta_local As IO.FileInfo
        ruta_local = New IO.FileInfo(str & "\ElriVo.xml")
        Dim appSettings As New Xml.XmlDocument
        With appSettings
            .Load(ruta_local.FullName)
            Dim Conexiones As Xml.XmlNode

            For Each Conexiones In appSettings.Item("configuration").Item("Usuario")
                If Conexiones.Name = "add" Then
                    If Conexiones.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        ' Only maximised is stored as "1". Normal and minimised both store "0", so
                        ' a form closed while minimised reopens normal.
                        If Me.WindowState = FormWindowState.Maximized Then
                            Conexiones.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            Conexiones.Attributes.GetNamedItem("value").Value = "0"

                        End If
                    End If
                    If Conexiones.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                        Conexiones.Attributes.GetNamedItem("value").Value = Color1
                    End If
                    If Conexiones.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                        Conexiones.Attributes.GetNamedItem("value").Value = Color2
                    End If
                End If
            Next
        End With
        ' The whole document is written back, so entries for other forms are kept as they were.
        appSettings.Save(ruta_local.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Esc (character code 27). Texto attaches this handler to the form's
    ''' KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse state: navigation, edit, search and report buttons are on, and Grabar and Cancelar
    ''' are off. DeshabilitarBotones is its exact inverse for the edit state, so the user must save
    ''' or cancel before navigating again.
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
    ''' Refetches the key list only when CargarDatos is set and keeps the current position. For
    ''' example, a user on the fourth row stays on the fourth row of the new list if it has at least
    ''' four rows. It then shows that row and clears the flag.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            ' The old table's rows are dropped before the reference is replaced by the freshly
            ' fetched table.
            dtCodigo.Rows.Clear()
            dtCodigo = SentFeriados.DsRecorrerCodigoProcesadoraTarjeta(EmpCodigo)
            ' The new table gets its own binding manager, so the saved position has to be applied
            ' to it explicitly.
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 on TextBox1 marks that no record is loaded; Eliminar does nothing while it is 0.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Tag = 0
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.Label7.Text = ""
        Me.Label8.Text = ""
        Me.TxtMoneda1.Text = ""

        ' TxtMoneda1's decimal count is set back to 5 on every clear.
        Me.TxtMoneda1.TxtMonedaDecimales = 5

        Me.TextBox1.SendToBack()
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Must run before VerificarDatos: it creates the empty dtCodigo and dtDescripcion tables that
    ''' the reload and binding code clear and replace.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        Me.Label3.Text = "Porcentaje Comisión"
        Me.Label4.Text = "Porcentaje IVA s/Comisión"
        Me.Label5.Text = "Porcentaje Renta s/IVA s/Comisión"
        Me.Label6.Text = "Observación"

        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"

        Me.Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Me.Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Me.Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Me.Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Me.Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")
        ' Salir is wired with AddHandler here rather than with a Handles clause.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters here. Texto creates the tables, Configuraciones applies the saved window state
    ''' and colours, HabilitarBotones sets the browse state, and VerificarDatos loads the key list
    ''' and shows the current row.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

    End Sub
#End Region


#Region "Nuevo"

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
        Me.InfProcesadoraTarjeta()
    End Sub
    ''' <summary>
    ''' Switches to the edit state with a blank form. cmdGrabar keeps its "&amp;Grabar" caption,
    ''' which Grabar reads as insert mode.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' The caption "&amp;Grabar Mod." is the only mode flag: Grabar then updates instead of
    ''' inserting, and Grabar or Cancelar restores the caption afterwards.
    ''' </summary>
    Private Sub Modificar()
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Requires a non-blank code and description, then inserts or updates depending on cmdGrabar's
    ''' caption. If the save fails it returns while still in the edit state, so the user can correct
    ''' the data and retry.
    ''' </summary>
    Private Sub Grabar()


        If TextBox2.Text.Trim = "" Then
            Dim Mensaje As String
            Mensaje = "Ingrese un Código"
            Principal.Mensaje(Mensaje)
            TextBox2.Focus()
            Exit Sub
        End If


        If TextBox3.Text.Trim = "" Then
            Dim Mensaje As String
            Mensaje = "Ingrese una Descripción"
            Principal.Mensaje(Mensaje)
            Me.TextBox3.Focus()
            Exit Sub
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then
            ' IVA and retention are passed as the keys that the asterisk lookups store in
            ' TextBox5.Tag and TextBox6.Tag, not as the visible numbers. The amount comes from
            ' TxtMoneda1.TxtMonedaBase.
            If SentFeriados.InsertarProcesadoraTarjeta(TextBox2.Text, TextBox3.Text, Me.TxtMoneda1.TxtMonedaBase, TextBox5.Tag, TextBox6.Tag, TextBox4.Text, UsuCodigo, EmpCodigo) Then
                Dim Mensaje As String
                Mensaje = "Registro guardado correctamente"
                Principal.Mensaje(Mensaje)
            Else
                Dim Mensaje As String
                Mensaje = "El registro no se ha guardado"
                Principal.Mensaje(Mensaje)
                Exit Sub
            End If
        Else
            ' The record key is the CODIGO value that navigation left in TextBox1.Tag; Val gives 0
            ' when the Tag holds nothing numeric.
            If SentFeriados.ModificarProcesadoraTarjeta(Val(TextBox1.Tag), TextBox2.Text, TextBox3.Text, Me.TxtMoneda1.TxtMonedaBase, TextBox5.Tag, TextBox6.Tag, TextBox4.Text, UsuCodigo, EmpCodigo) Then
                Dim Mensaje As String
                Mensaje = "Registro Modificado"
                Principal.Mensaje(Mensaje)
            Else
                Dim Mensaje As String
                Mensaje = "Registro No se Modifico"
                Principal.Mensaje(Mensaje)
                Exit Sub
            End If
        End If
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Marks the key list stale so the next reload or navigation sees the change.
        CargarDatos = True

        ' After an update the edited values stay on screen. After an insert the form is cleared,
        ' the list is reloaded and the last position is shown.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()


        End If
    End Sub
    ''' <summary>
    ''' Returns to the browse state. In modify mode only the caption is restored and the edited text
    ''' stays visible; in new mode the form is cleared and the list is reloaded.
    ''' </summary>
    Private Sub Cancelar()

        HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True

        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()


        End If

    End Sub
    ''' <summary>
    ''' Deletes only when a record is loaded (TextBox1.Tag is non-zero) and the user answers Yes in
    ''' frmMensaje. The dialog is disposed whatever the answer.
    ''' </summary>
    Private Sub Eliminar()

        If Not Val(Me.TextBox1.Tag) = 0 Then
            Dim frmM As New frmMensaje
            frmM.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmM.ShowDialog()
            If frmM.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                ' The code and description are passed to the delete call along with the key.
                If SentFeriados.EliminarProcesadoraTarjeta(Val((Me.TextBox1.Tag)), TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    ' CargarDatos is set first, so VerificarDatos really refetches the list after
                    ' the delete.
                    CargarDatos = True
                    VerificarDatos()
                    Dim Mensaje As String
                    Mensaje = "Registro Eliminado"
                    Principal.Mensaje(Mensaje)
                Else
                    Dim Mensaje As String
                    Mensaje = "Registro no fue Eliminado"
                    Principal.Mensaje(Mensaje)
                End If

            End If
            frmM.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each move first reloads the list if it is stale, then changes the binding position and
    ''' copies that row's details into the boxes.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        With Me.BindingContext.Item(dtCodigo)
            ' The binding manager keeps the position within the existing rows, so moving back from
            ' the first row or forward from the last leaves it unchanged.
            .Position -= 1
        End With
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        With Me.BindingContext.Item(dtCodigo)
            .Position += 1
        End With
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Calls Buscar_Tabla with PROCESADORATARJETA and its description, key and number columns, then
    ''' reads the chosen key from the shared Campo_clave_tablas and treats 0 as no choice.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("PROCESADORATARJETA", "DESPROCESADORA", "CODPROCESADORA", "NUMPROCESADORA", "Buscar Procesadora de Tarjeta", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
        If Not Campo_clave_tablas = 0 Then
            Me.TextBox1.Tag = Campo_clave_tablas
            ' The details are loaded by key without moving the dtCodigo position, so the next
            ' Anterior or Siguiente continues from the row shown before the search.
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Removes every binding from the data-entry controls; the values already shown stay in the
    ''' controls.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label8.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binds TextBox1.Tag to the current CODIGO to read the key, fetches that record into
    ''' dtDescripcion and binds three text boxes to it. Adding a binding copies the current value
    ''' into the control, and the closing LimpiarDatabinds drops the links, so later typing is not
    ''' tied to the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODIGO"))
        dtDescripcion.Rows.Clear()
        ' Val turns the Tag into the numeric key passed to the detail query.
        dtDescripcion = SentFeriados.DsRecorrerDescripcionProcesadoraTarjeta(Val(Me.TextBox1.Tag))
        ' Only code, description and observation are filled from the record; the amount, IVA and
        ' retention boxes keep whatever they held.
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROCESADORA"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROCESADORA"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        LimpiarDatabinds()

    End Sub
    ''' <summary>
    ''' Does the same as AsignarDataBinds, but for a key chosen in Buscar instead of the current
    ''' list row.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentFeriados.DsRecorrerDescripcionProcesadoraTarjeta(parametro)
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROCESADORA"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROCESADORA"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        LimpiarDatabinds()

    End Sub
    ''' <summary>
    ''' Up and Down move focus between fields. TextBox2, TextBox3 and TextBox4 form a loop, while
    ''' TxtMoneda1, TextBox5 and TextBox6 lead down towards TextBox4. Handled stops the arrow key
    ''' from acting inside the box.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are discarded, since InStr returns 0 for them. Enter
    ''' moves to the next field only if StringCadena contains the carriage return, because that
    ''' check sits in the accepted branch. The Enter order runs TextBox2, TextBox3, TextBox4, then
    ''' cmdGrabar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'Pulso enter
                Me.TextBox3.Focus()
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
            If KeyAscii = 13 Then 'Pulso enter
                Me.TextBox4.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' The Enter order here runs TxtMoneda1, TextBox5, TextBox6, then TextBox4.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'Pulso enter
                Me.TextBox5.Focus()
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
            If KeyAscii = 13 Then 'Pulso enter
                Me.TextBox6.Focus()

            End If
            ' An asterisk opens the IVA lookup instead of being typed. A chosen entry puts its key
            ' in Tag, its number in the text and its description in Label7. KeyAscii is set to 0
            ' so the asterisk never reaches the box.
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar IVA", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If Not Campo_clave_tablas = 0 Then
                    Me.TextBox5.Tag = Campo_clave_tablas
                    Me.TextBox5.Text = Campo_numero_tablas
                    Me.Label7.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'Pulso enter
                Me.TextBox4.Focus()

            End If
            ' Works like the IVA lookup, but over TIPORETENCION, and fills TextBox6 and Label8.
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPORETENCION", "DESTIPORETEN", "CODTIPORETEN", "NUMTIPORETEN", "Buscar Tipo de Retención", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If Not Campo_clave_tablas = 0 Then
                    Me.TextBox6.Tag = Campo_clave_tablas
                    Me.TextBox6.Text = Campo_numero_tablas
                    Me.Label8.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'Pulso enter
                ' Enter on the observation moves focus to cmdGrabar, ending the entry order.
                Me.cmdGrabar.Focus()

            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Shows through Principal.Mensaje the result of validacion_codigo_tabla_dependiente. It is
    ''' given cmdGrabar, TextBox5, Label7, the IVA table's CODIVA, DESIVA and NUMIVA columns, and
    ''' the company code.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox5, Label7, "CODIVA", "IVA", "DESIVA", "NUMIVA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Does the same check for TextBox6 against the TIPORETENCION columns, with Label8.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox6, Label8, "CODTIPORETEN", "TIPORETENCION", "DESTIPORETEN", "NUMTIPORETEN", EmpCodigo))
    End Sub
#End Region

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
    ''' <summary>
    ''' Opens a maximised, non-modal viewer showing the InfProcesadoraTarjeta report filled from
    ''' informe.infProcesadoraTarjeta, with the group tree hidden. Ver and reporte are fields kept
    ''' outside this method.
    ''' </summary>
    Private Sub InfProcesadoraTarjeta()

        Ver = New VerInformes()
        reporte = New Reportes.InfProcesadoraTarjeta
        reporte.SetDataSource(informe.infProcesadoraTarjeta)
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
