' Maintains route records (a code plus a description) for the current company, with create,
' modify, save, cancel, delete, record navigation, search and a printed list. The route list is
' loaded from sentRuta into ds, and the row chosen through BindingContext(ds, "Table") supplies a
' codRuta whose detail is fetched into DsMover and copied into the text boxes. CargarDatos marks
' ds as stale so that VerificarDatos reloads it lazily, and the caption of cmdGrabar decides
' whether Grabar inserts or updates. Window state and the two gradient colours are read from the
' XML settings file beside the executing assembly on load and written back on closing.
Imports SentRutas.Rutas
Imports Funcion.Funcion
Imports Funcion.Sistema
Imports Principal
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class frmRutas
    Dim sentRuta As New SentRutas.Rutas
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' True means ds must be reloaded on the next VerificarDatos call; it starts True so the first
    ''' load fetches data.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' The company's route list; the current record is tracked by the form's BindingContext for its
    ''' "Table", not by the DataSet itself.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the detail of a single route, fetched by its codRuta, and is used only to copy values
    ''' into TextBox1 and TextBox2.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color1 and Color2 are assigned only in ColorChanged, and Rutas_Closing writes them to the
    ''' settings file as they stand.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints the whole form so that OnPaintBackground redraws the gradient with the new
        ' colour.
        Me.Refresh()
        ' These names are what Rutas_Closing writes to the settings file. Funcion.AColor reads
        ' them back in Configuraciones, whether known names or ARGB hex.
        Color1 = Me.TopLeftColor.Color.Name.ToString()
        Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient running from the top-left colour to
    ''' the bottom-right colour. A zero-size client area, as when the form is minimized, makes the
    ''' brush constructor throw, and the empty Catch then skips painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if its constructor threw, so this check lets Finally dispose
            ' it only when it was created.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on ClientRectangle, so a resize must repaint everything, not only the
    ''' newly exposed strip.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Walks the add elements under configuration/Usuario. For the key "Rutas", a value of "1"
    ''' maximizes the form and any other value restores it to normal. RutasColor1 and RutasColor2
    ''' are parsed by AColor. A missing file, a missing section, or an add element without a key
    ''' attribute throws here, because nothing is caught.
    ''' </summary>
    Public Sub Configuraciones()
        Dim miEnsamblado As System.Reflection.Assembly
        Dim RutaCarpetaEjecutable As String
        miEnsamblado = System.Reflection.Assembly.GetExecutingAssembly()

        RutaCarpetaEjecutable = miEnsamblado.Location
        Dim directorio As String = RutaCarpetaEjecutable
        directorio = System.IO.Path.GetDirectoryName(RutaCarpetaEjecutable)

        Dim fiSource As New FileInfo(directorio & "\" & "ElriVo.xml")
        Dim Doc As New XmlDocument
        Dim ELE As XmlNode
        Doc.Load(fiSource.FullName)
        ' XmlNode.Item returns the first child element with the given name.
        For Each ELE In Doc.Item("configuration").Item("Usuario")


            If ELE.Name = "add" Then
                If ELE.Attributes.GetNamedItem("key").Value = "Rutas" Then
                    If ELE.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If ELE.Attributes.GetNamedItem("key").Value = "RutasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(ELE.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If ELE.Attributes.GetNamedItem("key").Value = "RutasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(ELE.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it updates only the add elements that already exist with these
    ''' keys, adds no missing ones, and then overwrites the whole file.
    ''' </summary>
    Private Sub Rutas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim miEnsamblado As System.Reflection.Assembly
        Dim RutaCarpetaEjecutable As String
        miEnsamblado = System.Reflection.Assembly.GetExecutingAssembly()

        RutaCarpetaEjecutable = miEnsamblado.Location
        Dim directorio As String = RutaCarpetaEjecutable
        directorio = System.IO.Path.GetDirectoryName(RutaCarpetaEjecutable)

        Dim fiSource As New FileInfo(directorio & "\" & "ElriVo.xml")
        Dim Doc As New XmlDocument
        Dim ELE As XmlNode
        Doc.Load(fiSource.FullName)
        For Each ELE In Doc.Item("configuration").Item("Usuario")

            If ELE.Name = "add" Then

                If ELE.Attributes.GetNamedItem("key").Value = "Rutas" Then
                    ' Any state other than Maximized, including Minimized, is stored as "0", so
                    ' the next load opens the form at normal size.
                    If Me.WindowState = FormWindowState.Maximized Then
                        ELE.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ELE.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If ELE.Attributes.GetNamedItem("key").Value = "RutasColor1" Then
                    ELE.Attributes.GetNamedItem("value").Value = Color1
                End If
                If ELE.Attributes.GetNamedItem("key").Value = "RutasColor2" Then
                    ELE.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        Doc.Save(fiSource.FullName)
    End Sub

    ''' <summary>
    ''' Applies font sizes and colours by exact type name, using the global TAMANO and CONCOLOR
    ''' settings. Only the direct children of elControl are visited, so controls nested inside a
    ''' GroupBox or panel are not styled. Subclasses with other type names are also skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim fun As New Funcion.Funcion
        Dim tamanio1 As Single, tamanio2 As Single, tamanio3 As Single, tamanio4 As Single

        ' Each size is 0.25 point larger than its setting; for example, a TAMANO1 of 8 gives 8.25.
        tamanio1 = TAMANO1 + 0.25
        tamanio2 = TAMANO2 + 0.25
        tamanio3 = TAMANO3 + 0.25
        tamanio4 = TAMANO4 + 0.25

        Dim elemento As Windows.Forms.Control
        For Each elemento In elControl.Controls

            If elemento.GetType.Name = "TextBox" Or elemento.GetType.Name = "RadioButton" _
            Or elemento.GetType.Name = "TxtConta" Or elemento.GetType.Name = "ComboBox" Then

                elemento.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanio1, _
                 System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' ColorRed, ColorGreen and ColorBlue split the stored colour into its components.
                ' Each component is converted to Byte, so a value outside 0 to 255 would throw.
                elemento.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR1), Byte), CType(fun.ColorGreen(CONCOLOR1), Byte), CType(fun.ColorBlue(CONCOLOR1), Byte))

            End If
            If elemento.GetType.Name = "Label" Or elemento.GetType.Name = "GroupBox" Then

                elemento.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanio2, _
                 System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR2), Byte), CType(fun.ColorGreen(CONCOLOR2), Byte), CType(fun.ColorBlue(CONCOLOR2), Byte))
            End If

            If elemento.GetType.Name = "CheckBox" Then

                elemento.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanio1, _
                  System.Drawing.FontStyle.Regular, _
                 System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR4), Byte), CType(fun.ColorGreen(CONCOLOR4), Byte), CType(fun.ColorBlue(CONCOLOR4), Byte))

            End If

            If elemento.GetType.Name = "Button" Then
                elemento.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanio3, _
                     System.Drawing.FontStyle.Regular, _
                    System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR3), Byte), CType(fun.ColorGreen(CONCOLOR3), Byte), CType(fun.ColorBlue(CONCOLOR3), Byte))
            End If

            ' TxtConta controls were already styled above; this block also gives them the account
            ' format mask.
            If elemento.GetType.Name = "TxtConta" Then

                CType(elemento, TxtConta.TxtConta).Mask = FORMATOCUENTA
                elemento.Refresh()

            End If
        Next
    End Sub


    ''' <summary>
    ''' Browse mode: navigation and editing commands are on, while save and cancel are off.
    ''' </summary>
    Public Sub HabilitarBotones()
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

    ''' <summary>
    ''' Edit mode is the exact inverse. Navigation is off, so the ds position cannot move while a
    ''' record is being edited.
    ''' </summary>
    Public Sub DeshabilitarBotones()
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
    ''' The text "0" means there is nothing to show, which lets TextBox1_Validated pass a validation
    ''' result straight through. Any other text appears in a popup that shows and hides itself.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub


    ''' <summary>
    ''' Reloads only when flagged, so the navigation methods can call this on every click at no
    ''' cost. After a reload it shows the current row.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ' Assigning a new DataSet creates a new binding manager, so the position starts back
            ' at the first row.
            ds = sentRuta.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        ' TextBox4 holds the hidden codRuta; while it is empty, Eliminar does nothing and Grabar's
        ' update sends code 0.
        Me.TextBox4.Text = ""
    End Sub

    Public Sub texto()
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        Me.TextBox4.Visible = False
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
    ''' The order is: style the controls, clear and caption them, apply the settings, enter browse
    ''' mode, then do the first load, which shows the first route because CargarDatos starts True.
    ''' </summary>
    Private Sub frmRutas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' The cmdGrabar caption stays "&amp;Grabar", so the next Grabar inserts a new route.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            Me.TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        End Try
    End Sub

    ''' <summary>
    ''' The update is keyed on TextBox4 and sends only the description, so the code is locked. The
    ''' caption change switches Grabar to update mode.
    ''' </summary>
    Public Sub Modificar()
        Try
            Me.TextBox1.ReadOnly = True
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            Me.TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Both fields must be non-blank after trimming. The cmdGrabar caption then selects insert or
    ''' update, and the form returns to browse mode with ds marked stale.
    ''' </summary>
    Public Sub Grabar()
        If Me.TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            Me.TextBox1.Focus()
            Exit Sub
        End If
        If Me.TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar una descripción")
            Me.TextBox2.Focus()
            Exit Sub
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            If sentRuta.Insertar(Me.TextBox1.Text, Me.TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' A failed insert clears the form but still falls through to return to browse
                ' mode.
                Limpiar()
            End If
        End If
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            ' Val returns 0 for empty or non-numeric text.
            If sentRuta.Modificar(Val(TextBox4.Text), Me.TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        Me.TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' After an update, only the caption is restored, and ds is reloaded on the next
        ' navigation. After an insert, the list is reloaded and the last row is shown; for
        ' example, with 5 routes, Count - 1 gives position 4.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' VerificarDatos has already bound row 0, so the last row must be set and bound again.
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub

    ''' <summary>
    ''' In modify mode, only the caption is restored, and the boxes keep their current text until
    ''' the next navigation reloads ds. In new mode, the form is cleared and reloaded, which shows
    ''' the first route.
    ''' </summary>
    Public Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Runs only when a record is loaded (TextBox4 is non-zero) and the user confirms with Yes. A
    ''' successful delete reloads the list, which shows the first route again.
    ''' </summary>
    Public Sub Eliminar()
        If Val(TextBox4.Text) <> 0 Then
            Dim _msg As New frmMensaje
            _msg.lblMensaje.Text = "Esta seguro de eliminar la Ruta " & Me.TextBox2.Text & "?"
            ' The dialog result is read before the dialog is disposed.
            Dim resultado As DialogResult = _msg.ShowDialog()
            _msg.Dispose()
            If resultado = DialogResult.Yes Then
                If sentRuta.Eliminar(TextBox4.Text) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting the binding manager's Position is clamped to the list bounds, so Anterior on the
    ''' first row and Siguiente on the last row leave the position unchanged.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' Buscar_Tabla receives the table and column names and leaves the chosen key in
    ''' Campo_clave_tablas, where 0 is treated as no selection. The ds position does not move, so
    ''' the next navigation continues from the previous row.
    ''' </summary>
    Public Sub Buscar()
        Buscar_Tabla("Rutas", "DesRuta", "codRuta", "NumRuta", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            Me.TextBox4.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' TextBox4 stays bound to codRuta and follows the current row. TextBox1 and TextBox2 are bound
    ''' only long enough to copy the fetched detail into them, and are then unbound, so later edits
    ''' do not write back into DsMover.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox4.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.codRuta"))

        DsMover.Dispose()
        DsMover.Clear()
        ' TextBox4 already shows the current row's codRuta, because the binding just added pushed
        ' it into Text.
        DsMover = sentRuta.DsRecorrerDescripcion(Val(TextBox4.Text), Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMRuta"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESRuta"))


        ' Removing the bindings leaves the copied text in place.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Same copy step as AsignarDataBinds, but keyed by the given route code, with TextBox4 set by
    ''' the caller.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentRuta.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMRuta"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESRuta"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Accepts letters (including ñ and accented vowels), the characters / &amp; # @, digits,
    ''' Backspace, Enter and space, and swallows any other key. Enter moves the focus to the
    ''' description box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim indice As Short = Asc(e.KeyChar)
        Dim letras As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(13) & " "
        If InStr(letras, Chr(indice)) = 0 Then
            indice = 0
        Else
            If indice = 13 Then
                Me.TextBox2.Focus()
            End If
        End If
        If indice = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim indice As Short = Asc(e.KeyChar)
        ' Also accepts "*", but only as a command: it opens the search and is swallowed, so it
        ' never reaches the text.
        Dim letras As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(13) & " *"
        If InStr(letras, Chr(indice)) = 0 Then
            indice = 0
        Else
            ' Enter goes to save while editing, and otherwise to Nuevo.
            If indice = 13 Then
                If Me.cmdGrabar.Enabled = True Then
                    Me.cmdGrabar.Focus()
                Else
                    Me.cmdNuevo.Focus()
                End If
            End If

            If indice = 42 Then
                indice = 0
                Buscar()
            End If

        End If
        If indice = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' With only two fields, both Up and Down move to the other box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Passes the save button, both boxes, the column and table names and the company to the shared
    ''' code check, and shows whatever message it returns, unless that message is "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.crear_validated_codigo(Me.cmdGrabar, TextBox1, TextBox2, "CODRUTA", "RUTAS", "NUMRUTA", EmpCodigo))
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        Call InformeRuta()
    End Sub

    ''' <summary>
    ''' Each call creates a new viewer and report, fills the report from informe.infRuta with the
    ''' list title, and shows the viewer maximized without blocking this form.
    ''' </summary>
    Sub InformeRuta()
        Dim tituloReporte As String = "Listado de Rutas"

        Ver = New VerInformes
        reporte = New infLinea
        reporte.SetDataSource(informe.infRuta(1, tituloReporte))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

End Class
End Namespace
