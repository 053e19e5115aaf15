' Runs a Windows form for keeping colour records: each record is a code and a description, and the
' user can browse, create, change, delete and search them. The form's colours and window state are
' loaded from and saved back to an XML file. On load it styles the controls and labels, reads that
' file, and pulls the records into ds through sentColor. Browsing moves the BindingContext
' position over ds, and AsignarDataBinds copies the current code and its description into the two
' text boxes. The CargarDatos flag decides whether the next VerificarDatos call re-queries the
' database, and saving, cancelling and deleting each set it again.
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel

Namespace stock
Partial Public Class frmColor
    ''' <summary>
    ''' Data access object used for every query, insert, update and delete on colour records.
    ''' </summary>
    Dim sentColor As New sentColor.frmColor
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads ds from the database. It starts True so the
    ''' first load happens, and it is set back to True after any change that makes ds stale.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the record list for the company in EmpCodigo. Its "Table" rows are what the navigation
    ''' buttons move through.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the description lookup for the code now shown, and is replaced on every
    ''' AsignarDataBinds or AsignarDataBindsBuscar call.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured in ColorChanged. Color_Closing writes them back to the XML file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Set by TextBox1_Validated when a typed new code is already taken. While it is True, Grabar
    ''' refuses to save. Cancelar resets it.
    ''' </summary>
    Dim existe As Boolean = False
    ''' <summary>
    ''' Same table as ds.Tables("table"), kept so that Buscar can find a code's row index.
    ''' </summary>
    Dim dtCodigo As DataTable

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' The background gradient is built from both pickers, so the whole form is repainted
        ' whenever either colour changes.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ' ******************************************************************
    ' * Fija el color de fondo rellenando un rectángulo del mismo tamaño 
    ' * que la ventana para cubrir toda el área de cliente con el 
    ' * degradado. 
    ' ******************************************************************
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            ' An empty client rectangle makes the gradient brush constructor throw. The empty
            ' Catch then skips painting for that pass, and brush stays Nothing so Finally has
            ' nothing to dispose.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                ClientRectangle, _
                TopLeftColor.Color, _
                BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Paints the whole client area diagonally, from the top-left picker's colour to the
            ' bottom-right picker's colour.
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If (Not brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub
    Private Sub CargoContacto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to the client rectangle, so a resize must repaint everything or
        ' stale strips of the old gradient would remain.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. It throws if the file or the
    ''' configuration/Usuario node is missing. Every "add" entry must carry both key and value
    ''' attributes, or reading .Value fails.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Info As Assembly
        Info = Reflection.Assembly.GetExecutingAssembly
        Dim rutaacceso As String
        rutaacceso = Info.Location
        Dim ruta As String
        ruta = rutaacceso
        ruta = Path.GetDirectoryName(rutaacceso)
        ' The settings file sits next to the running assembly, not in the working directory.
        Dim arch As New FileInfo(ruta & "\ElriVo.xml")
        Dim docXML As New System.Xml.XmlDocument
        docXML.Load(arch.FullName)
        ' Only the children of configuration/Usuario are read. Nodes other than "add" are skipped,
        ' and keys not listed below are ignored.
        For Each nodDocumento As System.Xml.XmlNode In docXML("configuration")("Usuario")
            If nodDocumento.Name = "add" Then
                If nodDocumento.Attributes.GetNamedItem("key").Value = "Color" Then
                    ' A value of "1" maximises the window and any other value gives the normal
                    ' state. Color_Closing writes this key back as "1" or "0".
                    If nodDocumento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodDocumento.Attributes.GetNamedItem("key").Value = "ColorColor1" Then
                    ' Color.FromName gives the colour with that name; an unknown name gives a
                    ' colour with no ARGB value. Setting the picker's colour also raises
                    ' ColorChanged, which fills Color1 and Color2.
                    TopLeftColor.Color = Color.FromName(nodDocumento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodDocumento.Attributes.GetNamedItem("key").Value = "ColorColor2" Then
                    BottomRightColor.Color = Color.FromName(nodDocumento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and gradient colours back into ElriVo.xml. Only entries already in
    ''' the file are updated; missing keys are not added.
    ''' </summary>
    Private Sub Color_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Info As Assembly
        Info = Reflection.Assembly.GetExecutingAssembly
        Dim rutaacceso As String
        rutaacceso = Info.Location
        Dim ruta As String
        ruta = rutaacceso
        ruta = Path.GetDirectoryName(rutaacceso)
        Dim arch As New FileInfo(ruta & "\ElriVo.xml")
        Dim docXML As New Xml.XmlDocument
        docXML.Load(arch.FullName)
        ' Walks the same nodes as Configuraciones and overwrites the matching values in memory.
        ' The file is written once, after the loop.
        For Each nodDocumento As Xml.XmlNode In docXML("configuration")("Usuario")
            If nodDocumento.Name = "add" Then
                If nodDocumento.Attributes.GetNamedItem("key").Value = "Color" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodDocumento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodDocumento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodDocumento.Attributes.GetNamedItem("key").Value = "ColorColor1" Then
                    ' Color1 and Color2 only hold what ColorChanged last recorded, not a fresh
                    ' read from the pickers.
                    nodDocumento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodDocumento.Attributes.GetNamedItem("key").Value = "ColorColor2" Then
                    nodDocumento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        docXML.Save(arch.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl, with no recursion into containers. Controls
    ''' are matched by their exact runtime type name, so a subclass with another name is left
    ''' unchanged.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        'Establece el nuevo foont para el formulario y sus controles 
        Dim fun As New Funcion.Funcion
        Dim tamcon1 As Single
        Dim tamcon2 As Single
        Dim tamcon3 As Single
        Dim tamcon4 As Single
        ' Each font size is the configured global size plus a quarter point; for example, a
        ' TAMANO1 of 8 gives 8.25 pt text boxes.
        tamcon1 = TAMANO1 + 0.25
        tamcon2 = TAMANO2 + 0.25
        tamcon3 = TAMANO3 + 0.25
        tamcon4 = TAMANO4 + 0.25
        'Corremos todos los controles existentes 
        For Each Controles As Control In elControl.Controls
            If Controles.GetType.Name = "TextBox" Or Controles.GetType.Name = "RadioButton" Or Controles.GetType.Name = "TxtConta" Or Controles.GetType.Name = "ComboBox" Then
                'Creamos un nuevo objeto fuente 
                Controles.Font = New Font("Microsoft Sans Serif", tamcon1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                'Asignamos un color de fuente 
                Controles.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR1), fun.ColorGreen(CONCOLOR1), fun.ColorBlue(CONCOLOR1))
            End If
            If Controles.GetType.Name = "Label" Or Controles.GetType.Name = "GroupBox" Then
                'Creamos un nuevo objeto fuente 
                Controles.Font = New Font("Microsoft Sans Serif", tamcon2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                'Asignamos un color de fuente 
                Controles.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR2), fun.ColorGreen(CONCOLOR2), fun.ColorBlue(CONCOLOR2))
            End If
            If Controles.GetType.Name = "CheckBox" Then
                'Creamos un nuevo objeto fuente 
                Controles.Font = New Font("Microsoft Sans Serif", tamcon1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                'Asignamos un color de fuente 
                Controles.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR4), fun.ColorGreen(CONCOLOR4), fun.ColorBlue(CONCOLOR4))
            End If
            If Controles.GetType.Name = "Button" Then
                'Creamos un nuevo objeto fuente 
                Controles.Font = New Font("Microsoft Sans Serif", tamcon3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                'Asignamos un color de fuente 
                Controles.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Browse mode: everything except Grabar and Cancelar is enabled. DeshabilitarBotones is its
    ''' exact opposite, for edit mode.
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
        cmdReporte.Enabled = True
    End Sub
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
        cmdReporte.Enabled = False
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' Sets up a popup that shows itself and then fades away on its own, so messages never
        ' block the user.
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    Public Sub VerificarDatos()
        'Si ha cargado datos entonces permite que vuelva a recorrer los datos a la base de datos para mostrar
        'Antes de volver a cargar limpiamos el data set y recargarmos la consutla
        If CargarDatos Then
            ds.Clear()
            ds = sentColor.DsRecorrerCodigo(EmpCodigo)
            ' Binding against the freshly loaded ds shows its first row.
            AsignarDataBinds(ds)
            'Luego de asignar el primer codigo en el dataBinds se pone a falso cargardatos
            'para que no vuelva a leer la baaaaaase
            CargarDatos = False
            dtCodigo = ds.Tables("table")
        End If
    End Sub
    ''' <summary>
    ''' Clears the code and description boxes only. The position in ds is left as it is.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""

    End Sub
    Public Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripción"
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
        TooL.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        TooL.SetToolTip(cmdModificar, "Modifica un registro")
        TooL.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        TooL.SetToolTip(cmdCancelar, "Cancela la acción actual")
        TooL.SetToolTip(cmdEliminar, "Elimina un registro")
        TooL.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        TooL.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        TooL.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        TooL.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        TooL.SetToolTip(cmdBuscar, "Busca registros")

    End Sub
    ''' <summary>
    ''' The order matters: controls are styled before the texts and settings are applied, and the
    ''' data is loaded last, once the buttons are in browse mode.
    ''' </summary>
    Private Sub Color_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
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

    ''' <summary>
    ''' Switches to edit mode with empty boxes. cmdGrabar still reads "&amp;Grabar", which Grabar
    ''' takes to mean an insert.
    ''' </summary>
    Public Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    Public Sub Modificar()
        Try
            ' The code is the record's key, so it is locked while editing and only the description
            ' can change.
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            ' This caption is the mode flag that Grabar, Cancelar and TextBox1_Validated check to
            ' tell an update from an insert.
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch
        Finally
        End Try
    End Sub

    Public Sub Grabar()
        ' A code marked as taken blocks the save. Focus goes back to the code box if it is empty,
        ' or to the description otherwise.
        If existe Then
            If TextBox1.Text.Trim.Length = 0 Then
                TextBox1.Focus()
                Mensaje("Ya existe ese codigo..Favor Verifique")
            Else
                TextBox2.Focus()
            End If
        Else


            If TextBox1.Text.Trim = "" Then
                Mensaje("Debe cargar un código")
                TextBox1.Focus()
            Else
                If TextBox2.Text.Trim = "" Then
                    Mensaje("Debe cargar una descripción")
                    TextBox2.Focus()
                Else
                    ' The button caption picks the operation: "&Grabar" inserts and "&Grabar Mod."
                    ' updates, using the current user and company.
                    If cmdGrabar.Text = "&Grabar" Then
                        If sentColor.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                            Mensaje("Registro guardado correctamente")
                        Else
                            Mensaje("El registro no se ha guardado")
                        End If
                    End If
                    If cmdGrabar.Text = "&Grabar Mod." And cmdGrabar.Enabled = True Then
                        If sentColor.Modificar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                            Mensaje("Registro Modificado")
                        Else
                            Mensaje("Registro No se Modifico")
                        End If
                    End If
                    ' After either operation the form goes back to browse mode, and the next
                    ' VerificarDatos is forced to re-query.
                    TextBox1.ReadOnly = False
                    HabilitarBotones()
                    cmdNuevo.Focus()
                    CargarDatos = True
                    ' After an update the caption is simply reset. After an insert the list is
                    ' reloaded and the last row is shown; for example, five rows after the reload
                    ' gives Position 4.
                    If cmdGrabar.Text = "&Grabar Mod." Then
                        cmdGrabar.Text = "&Grabar"
                    Else
                        Limpiar()
                        VerificarDatos()
                        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
                        AsignarDataBinds(ds)
                    End If
                End If
            End If
        End If
    End Sub
    Public Sub Cancelar()
        ' Drops any taken-code mark and leaves edit mode without saving. In insert mode it also
        ' reloads and shows the first record.
        existe = False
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
    Public Sub Eliminar()
        Dim dlgMensaje As New frmMensaje
        ' Asks for confirmation through a modal frmMensaje dialog, and deletes only on a Yes
        ' result.
        dlgMensaje.lblMensaje.Text = "Esta seguro de eliminar el Color " & TextBox2.Text & "?"
        dlgMensaje.ShowDialog()
        If dlgMensaje.DialogResult = DialogResult.Yes Then
            ' Deletes by the code and company shown. On success ds is marked stale and reloaded,
            ' so the view moves to the first remaining record.
            If sentColor.Eliminar(TextBox1.Text, EmpCodigo) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else : Mensaje("Registro no fue Eliminado")

            End If
        End If
    End Sub
    Public Sub Primero()
        VerificarDatos()
        BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' CurrencyManager clamps Position to the valid range, so stepping back from the first row,
        ' or forward from the last, leaves it where it is.
        BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' Opens the shared search dialog over the COLOR table. Its chosen key comes back through the
    ''' global Campo_clave_tablas, and 0 means nothing was chosen.
    ''' </summary>
    Public Sub Buscar()
        'Buscar Detalle
        MdBuscador.Buscar_Tabla_Ultimo("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", "Buscar Color", "", "", "", "", "", "", "", "", "", "", "")
        ' Si esta asignado los busque y los carga en las formas
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            ' The description is looked up directly by the chosen code, before the row position is
            ' synced.
            AsignarDataBindsBuscar(Campo_clave_tablas)
            ' Ubicar el dato en el DataBinds 
            Dim contador As Integer = 0
            ' Finds the 1-based index of the row whose NUMCOLOR equals the chosen key. If none
            ' matches, the loop ends with contador at Count + 1, and the position set below is
            ' clamped to the last row.
            For contador = 1 To dtCodigo.Rows.Count
                If dtCodigo.Rows(contador - 1).Item("NUMCOLOR") = Campo_clave_tablas Then
                    Exit For
                End If
            Next
            BindingContext(ds, "table").Position = contador - 1
        End If
    End Sub
    ''' <summary>
    ''' Binding TextBox1 to Table.NumColor pushes the current row's code into its text. That text is
    ''' then the key for the description query.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        'Agregar los controles
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NumColor"))

        ' The previous description dataset is thrown away before it is replaced by the query for
        ' the code now shown.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentColor.DsRecorrerDescripcion(TextBox1.Text, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DesColor"))
        ' Both bindings are removed right after being added, so the boxes keep the copied values
        ' without staying linked. The user can then type into them freely in edit mode.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Same description lookup as AsignarDataBinds, but keyed by the search result instead of the
    ''' current row. TextBox1 is filled by the caller.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        'Quita los enlaces para agregarlos
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentColor.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DesColor"))
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim Cadena As Object
        ' The accepted characters are letters (including Spanish accented letters and ñ), digits,
        ' / & # @, space, backspace (8) and Enter (13).
        Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "

        ' A character not in the list is mapped to 0 and then swallowed through e.Handled; for
        ' example, typing "%" produces nothing.
        If InStr(Cadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            ' Enter is allowed through but also moves focus to the description, which chains the
            ' fields together.
            If Key = 13 Then
                TextBox2.Focus()
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim Cadena As Object
        Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "

        If InStr(Cadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then
                ' Enter in the description goes to Grabar while in edit mode, and to Nuevo in
                ' browse mode.
                If cmdGrabar.Enabled Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If

            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Both arrow keys just switch focus to the other text box, since the form has only two
        ' fields.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                Exit Sub
            Case Keys.Down
                TextBox2.Focus()
                Exit Sub
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                Exit Sub
            Case Keys.Down
                TextBox1.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        ' The code is checked only in insert mode, which means Grabar is enabled and the caption
        ' is "&Grabar" with a non-empty code. Browsing and modify mode never run this check.
        If cmdGrabar.Enabled = True And TextBox1.Text.Trim <> "" Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox1.Text.Trim.Length = 0 Then
                    Mensaje("Debe de cargar un código")
                    TextBox1.Focus()
                    Exit Sub

                End If
                ' The validation helper returns 0 when no NUMCOLOR row for this company has the
                ' typed code, which makes it a new code.
                If sentFuncion.Validar_Tabla_cod_string("NumColor", "Color", "NUMCOLOR", TextBox1.Text, EmpCodigo) = 0 Then
                    Mensaje("Código Nuevo!!!")
                    existe = False
                    TextBox2.Focus()
                Else
                    Mensaje("Código Existe..!!!")
                    ' A taken code is cleared and existe is set, so that Grabar refuses to save
                    ' until a new code is validated or the edit is cancelled.
                    TextBox1.Text = ""
                    TextBox1.Focus()
                    existe = True
                End If
            End If
        End If

    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        ' Opens the colour report form without a modal wait. This form stays usable while it is
        ' open.
        Dim LST_T_Color As New RangoColor
        LST_T_Color.Show()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
