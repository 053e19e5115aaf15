' Drives a maintenance form for customer types: it browses the saved records one at a time and
' lets the user add, modify, delete or look one up. Two data sets work together. The binding
' position in ds picks the current key, which the hidden TextBox1 shows, and DsMover is then
' fetched for that key to fill the code and description boxes. The estado field and the caption of
' cmdGrabar together tell Grabar whether to insert or modify, and the CargarDatos flag makes
' VerificarDatos reload the list only after a change. Window state and background colors come from
' an XML settings file on load and are written back on closing.
Namespace stock
Partial Public Class TipoCliente
    Dim max As New Funcion.Funcion
    Dim fecha As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Supplies the key list, the per-key detail and the insert, modify and delete calls used by
    ''' this form.
    ''' </summary>
    Dim datosTipoCliente As New SentTipoCliente.TipoCliente
    ''' <summary>
    ''' Edit mode: 0 while a new record is typed (Nuevo), 1 after Limpiar, 2 while modifying
    ''' (Modificar). Grabar and TextBox2_Leave read it.
    ''' </summary>
    Dim estado As Integer = 0

    Dim conectar As New Funcion.Funcion
    Dim cnn As New SqlClient.SqlConnection
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos refetches ds. It starts True so the first load fetches,
    ''' and Grabar, Eliminar and cancelar set it back to True after a change.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of record keys for the company; its "Table" binding position is the current record.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Detail row (code and description) for the single key currently in TextBox1, refetched on
    ''' every move.
    ''' </summary>
    Dim DsMover As New DataSet

    ''' <summary>
    ''' Order matters: controls are styled and captioned first, the gradient colors are set by
    ''' Configuraciones before the first paint, and the connection is opened before VerificarDatos
    ''' queries.
    ''' </summary>
    Private Sub TipoCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        texto()
        Limpiar()
        Configuraciones()

        HabilitarBotones()

        conectar.Conectar()
        VerificarDatos()
    End Sub
#Region "Mensaje"
    ''' <summary>
    ''' Shows a popup that hides itself and fades out, used for every confirmation and validation
    ''' message on this form.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo Stock"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
#End Region
#Region "Fondo Degrade"
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Repaints with the new colors and keeps their names in color1 and color2, which the Closing
    ''' handler writes back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor. A
    ''' failure only skips the paint, and Finally disposes the brush whenever it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim _Brush As Brush
        Try
            _Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(_Brush, Me.ClientRectangle)
        Catch
        Finally
            If Not _Brush Is Nothing Then
                _Brush.Dispose()
            End If
        End Try
    End Sub
#End Region
#Region "Habilitar/Deshabilitar"

    ''' <summary>
    ''' Browse mode: everything but Grabar and Cancelar is enabled. DeshabilitarBotones is its exact
    ''' complement for edit mode.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdbuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True

    End Sub
    Public Sub DeshabilitarBotones()

        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdbuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False

    End Sub

#End Region
#Region "Texto"
    Public Sub texto()

        'titulo del formulario
        'Label Form
        'Label1 i/ 2do que corresponde por defecto al campo 1 en la tabla de base de datos
        Label1.Text = "Código:"
        'Label2 i/1er que corresponde por defecto al campo 2 en la tabla de base de datos
        Label2.Text = "Descripcion"
        'Nombre  los botones de las operaciones
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdbuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"

    End Sub

#End Region
#Region "Limpiar"
    ''' <summary>
    ''' TextBox1 holds the internal key, so it stays hidden. estado is left at 1, so Nuevo and
    ''' Modificar must set their own mode after calling this.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox1.Visible = False
        estado = 1
    End Sub
#End Region

#Region "fuente"
    ''' <summary>
    ''' Styles only the direct children of elControl, so controls nested inside a GroupBox keep
    ''' their designer font. Matching is by exact type name, and the size is the configured size
    ''' plus 0.25 pt (a TAMANO1 of 8 gives 8.25). CByte throws if a color component returned by
    ''' ColorRed, ColorGreen or ColorBlue is above 255.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion

        Dim TamLbl1 As Single = (TAMANO1 + 0.25)
        Dim TamLbl2 As Single = (TAMANO2 + 0.25)
        Dim TamLbl3 As Single = (TAMANO3 + 0.25)
        Dim TamLbl4 As Single = (TAMANO4 + 0.25)
        For Each ctl As Control In elControl.Controls
            If ctl.GetType().Name = "TextBox" Or ctl.GetType().Name = "RadioButton" Or ctl.GetType().Name = "TxtConta" Or ctl.GetType().Name = "ComboBox" Or ctl.GetType().Name = "CheckedListBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamLbl1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR1)), CByte(sentFuncion.ColorGreen(CONCOLOR1)), CByte(sentFuncion.ColorBlue(CONCOLOR1)))
            End If
            If ctl.GetType().Name = "Label" Or ctl.GetType().Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamLbl2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR2)), CByte(sentFuncion.ColorGreen(CONCOLOR2)), CByte(sentFuncion.ColorBlue(CONCOLOR2)))
            End If
            ' CheckBox shares the input-control size TamLbl1 but takes its own color CONCOLOR4.
            If ctl.GetType().Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamLbl1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR4)), CByte(sentFuncion.ColorGreen(CONCOLOR4)), CByte(sentFuncion.ColorBlue(CONCOLOR4)))
            End If
            If ctl.GetType().Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamLbl3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub
#End Region
#Region "Verificar Datos"
    ''' <summary>
    ''' Replacing ds with a new DataSet also gives it a new currency manager, so after any reload
    ''' the form shows position 0, the first record.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = datosTipoCliente.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Expects each returned DataSet to hold a table named "Table". TextBox1 follows the current
    ''' position of ds, and its value is then the key for DsMover. Val turns an empty box into 0 and
    ''' "12abc" into 12.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)


        TextBox1.DataBindings.Clear()

        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()

        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODTIPOCLIENTE"))

        ' The old detail set is dropped before fetching the row for the key now shown in TextBox1.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = datosTipoCliente.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTIPOCLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTIPOCLIENTE"))

        ' Strips surrounding spaces from the values just bound.
        TextBox1.Text = TextBox1.Text.Trim()

        TextBox2.Text = TextBox2.Text.Trim()

        TextBox3.Text = TextBox3.Text.Trim()

    End Sub

#End Region

#Region "Navegacion"

    ''' <summary>
    ''' Each move first makes sure ds is loaded, then shifts the shared position, which updates
    ''' TextBox1 through its binding, and finally refetches DsMover for the new key. CurrencyManager
    ''' clamps the position, so Siguiente on the last row stays there.
    ''' </summary>
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)

    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' With 5 rows Count - 1 puts the position at 4, the last row.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
#End Region

#Region "Buscar"

    ''' <summary>
    ''' Fills the search dialog from the TIPOCLIENTE table, searching on the number and description
    ''' columns. On OK it shows the chosen key and loads its detail. The position in ds is not
    ''' moved, so the next Siguiente or Anterior continues from the record shown before the search.
    ''' </summary>
    Public Sub buscar()
        Dim descripcion As String
        Dim frmBuscar As New Buscar
        Dim sentFuncion As New Funcion.Funcion

        descripcion = "DESTIPOCLIENTE"
        frmBuscar.Text = "TipoCliente"
        frmBuscar.Cargar_Datos(sentFuncion.Buscar("CODTIPOCLIENTE", "NUMTIPOCLIENTE", descripcion, "TIPOCLIENTE", EmpCodigo, 1))
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim MiClase = frmBuscar.ResultadoBusqueda
            TextBox1.Text = MiClase.CodBuscar

            AsignarDataBindsBuscar(MiClase.CodBuscar)
        End If

        frmBuscar.Dispose()
    End Sub
    ''' <summary>
    ''' Same detail reload as AsignarDataBinds, but keyed by the search result instead of the ds
    ''' position, and TextBox1 keeps its binding.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)


        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = datosTipoCliente.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTIPOCLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTIPOCLIENTE"))

        TextBox1.Text = TextBox1.Text.Trim()

        TextBox2.Text = TextBox2.Text.Trim()

        TextBox3.Text = TextBox3.Text.Trim()

    End Sub

#End Region

#Region "Cancelar"
    ''' <summary>
    ''' Resets the caption that Grabar reads as modify mode, then returns to browse mode and forces
    ''' a reload, so the form shows the first record again.
    ''' </summary>
    Public Sub cancelar()

        If (Me.cmdGrabar.Text = "&Grabar Mod.") Then
            Me.cmdGrabar.Text = "&Grabar"
        End If

        Call Limpiar()
        Me.cmdNuevo.Focus()

        Call HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub
#End Region

#Region "Modificar"
    ''' <summary>
    ''' Keeps the current bindings so the shown values can be edited in place. The "&amp;Grabar
    ''' Mod." caption plus estado 2 is what makes Grabar take the modify branch.
    ''' </summary>
    Public Sub Modificar()

        Try
            estado = 2
            TextBox2.Focus()

            Call DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try

    End Sub
#End Region
#Region "Eliminar"

    ''' <summary>
    ''' Deletes by the internal key in TextBox1 only after the user answers Yes. On success the list
    ''' is reloaded, so the form moves to the first record.
    ''' </summary>
    Public Sub Eliminar()
        Dim msg As New frmMensaje

        msg.lblMensaje.Text = "Esta seguro de eliminar?"
        msg.ShowDialog()
        If (msg.DialogResult = DialogResult.Yes) Then
            If (datosTipoCliente.Eliminar(TextBox1.Text)) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If

    End Sub


#End Region

#Region "Grabar"

    ''' <summary>
    ''' The cmdGrabar caption chooses the branch: "&amp;Grabar" inserts a new record for the current
    ''' user and company, and "&amp;Grabar Mod." with estado 2 modifies the record keyed by
    ''' TextBox1. Every path that gets past the blank check ends back in browse mode with a fresh
    ''' list.
    ''' </summary>
    Private Sub Grabar()

        If (TextBox2.Text.Length = 0) Then
            Mensaje("El código no puede quedar en blanco!!!")
            Exit Sub
        End If

        Dim flag As Integer

        If (Me.cmdGrabar.Text = "&Grabar") Then
            flag = 1
            flag = datosTipoCliente.Insertar(flag, UsuCodigo, EmpCodigo, TextBox2.Text, TextBox3.Text)
            Mensaje("Registro guardado correctamente")
        End If

        ' Requiring estado 2 as well as the caption keeps a save from modifying unless Modificar
        ' ran first.
        If (Me.cmdGrabar.Text = "&Grabar Mod." And estado = 2) Then

            If (datosTipoCliente.Modificar(TextBox1.Text, UsuCodigo, TextBox2.Text, TextBox3.Text)) Then
                Mensaje("Registro Modificado")
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Mensaje("Registro no se ha modificado")
                Me.cmdGrabar.Text = "&Grabar"
            End If

        End If

        Limpiar()
        CargarDatos = True
        VerificarDatos()

        Call HabilitarBotones()


    End Sub

#End Region

#Region "Nuevo"
    ''' <summary>
    ''' The bindings are removed first so that the blanking done by Limpiar and the values typed
    ''' next are not written into ds or DsMover. estado is set to 0 after Limpiar because Limpiar
    ''' sets it to 1.
    ''' </summary>
    Public Sub Nuevo()

        Try

            Me.TextBox1.DataBindings.Clear()
            Me.TextBox2.DataBindings.Clear()
            Me.TextBox3.DataBindings.Clear()

            Call Limpiar()
            Call DeshabilitarBotones()
            estado = 0
            TextBox2.Focus()
        Catch
        Finally
        End Try

    End Sub
#End Region

#Region "Eventos de Botones"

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
        Call cancelar()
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

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Call buscar()
    End Sub

    ''' <summary>
    ''' Enter (code 13) moves on to the description box; a null character is swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim kCode As Short
        kCode = Asc(e.KeyChar)
        If kCode = 13 Then
            Me.TextBox3.Focus()
        End If
        If kCode = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the description moves focus to the save button.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim kCode As Short
        kCode = Asc(e.KeyChar)
        If kCode = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If kCode = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases the code, and only for a new record (estado 0) checks the table for the same
    ''' number within the company. A non-zero result means the code is taken, so focus returns to
    ''' the box.
    ''' </summary>
    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        TextBox2.Text = TextBox2.Text.ToUpper
        If estado = 0 Then
            If sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox2.Text, EmpCodigo) <> 0 Then
                Mensaje("Codigo ya existe")
                TextBox2.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Upper-cases the description and sends focus back while it is empty.
    ''' </summary>
    Private Sub TextBox3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Leave

        TextBox3.Text = TextBox3.Text.ToUpper

        If TextBox3.Text.Length = 0 Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox3.Focus()
        End If
    End Sub
#End Region

#Region "Configuraciones XML"
    ''' <summary>
    ''' Settings are read from ElriVo.xml in the folder of the executing assembly, under
    ''' configuration/Usuario, from the add elements with these keys. Load throws if the file is
    ''' missing.
    ''' </summary>
    Sub Configuraciones()

        Dim MiEnsamblado As System.Reflection.Assembly

        Dim MiPath As String


        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly

        MiPath = MiEnsamblado.Location

        Dim DirDeArchivos As String = MiPath

        DirDeArchivos = System.IO.Path.GetDirectoryName(MiPath)

        Dim MiArchivo = New System.IO.FileInfo(DirDeArchivos + "\ElriVo.xml")

        Dim MidocXml = New Xml.XmlDocument()
        MidocXml.Load(MiArchivo.FullName)

        ' Only "add" children of configuration/Usuario are read. Keys other than these three are
        ' ignored, and a state value other than "1" gives a normal window.
        For Each a As Xml.XmlNode In MidocXml("configuration")("Usuario")
            If a.Name = "add" Then
                If a.Attributes.GetNamedItem("key").Value = "TipoClienteEstado" Then
                    If a.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized 'form es maximizado
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If a.Attributes.GetNamedItem("key").Value = "TipoClienteColor1" Then
                    ' Color.FromName resolves the stored name into the gradient start color.
                    TopLeftColor.Color = Color.FromName(a.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If a.Attributes.GetNamedItem("key").Value = "TipoClienteColor2" Then
                    BottomRightColor.Color = Color.FromName(a.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Reopens the same settings file that Configuraciones read, rewrites the window state ("1" if
    ''' maximized, else "0") and both color names into the matching "add" elements, and saves it on
    ''' every close. Keys absent from the file are not added.
    ''' </summary>
    Private Sub TipoCliente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MiEnsamblado As System.Reflection.Assembly
        Dim MiPath As String


        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly

        MiPath = MiEnsamblado.Location

        Dim DirDeArchivos As String = MiPath

        DirDeArchivos = System.IO.Path.GetDirectoryName(MiPath)

        Dim MiArchivo = New System.IO.FileInfo(DirDeArchivos + "\ElriVo.xml")

        Dim MidocXml = New Xml.XmlDocument()
        MidocXml.Load(MiArchivo.FullName)

        For Each a As Xml.XmlNode In MidocXml("configuration")("Usuario")
            If a.Name = "add" Then
                If a.Attributes.GetNamedItem("key").Value = "TipoClienteEstado" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        a.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        a.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If a.Attributes.GetNamedItem("key").Value = "TipoClienteColor1" Then
                    a.Attributes.GetNamedItem("value").Value = color1
                End If
                If a.Attributes.GetNamedItem("key").Value = "TipoClienteColor2" Then
                    a.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        MidocXml.Save(MiArchivo.FullName)
    End Sub
#End Region

#Region "Resize"
    ''' <summary>
    ''' The gradient depends on the client size, so a resize repaints it.
    ''' </summary>
    Private Sub TipoCliente_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region

End Class
End Namespace
