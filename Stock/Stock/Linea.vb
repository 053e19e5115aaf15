' Runs a maintenance form for "Linea" records of the current company, with browse, new, modify,
' delete, search and report actions. Linea_Load styles the direct child controls, reads window
' state and gradient colours from ElriVo.xml, and loads the record list into ds through
' VerificarDatos. Navigation moves the BindingContext position over ds. AsignarDataBinds then
' fetches the selected record into DsMover and copies its fields into TextBox1 and TextBox2. The
' caption of cmdGrabar tells Grabar whether to insert or update. The CargarDatos flag decides when
' the list is fetched again.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Namespace stock
Partial Public Class Linea
    ''' <summary>
    ''' Data-access object that does every fetch, insert, update and delete on the form.
    ''' </summary>
    Dim datosLinea As New SentLinea.linea
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' While True, the next VerificarDatos call fetches the list again. It starts True so the first
    ''' call loads, and save, cancel, delete and search set it back to True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Record list for the company, bound by table "Table"; its codlinea column drives TextBox4 and
    ''' every navigation position.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Single-record DataSet fetched by code, used only to fill TextBox1 and TextBox2.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured in ColorChanged and written back to ElriVo.xml by Linea_Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' The "table" table of ds, kept so Buscar can scan rows for a code without going through the
    ''' binding.
    ''' </summary>
    Dim dtCodigo As DataTable

    ''' <summary>
    ''' Colour names are kept so Linea_Closing can save them and Configuraciones can rebuild them
    ''' with AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repainting makes OnPaintBackground redraw the gradient with the new colour at once.
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the background as a diagonal gradient from TopLeftColor to BottomRightColor across
    ''' the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' LinearGradientBrush throws on a zero-width or zero-height rectangle, as when the
            ' form is minimized. The empty Catch skips painting in that case, and Finally still
            ' disposes any brush that was created.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to the client rectangle, so a resize needs a full repaint to stretch
    ''' it.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Every "add" element under
    ''' configuration/Usuario must carry both key and value attributes. If the file is missing, Load
    ''' throws and no setting is applied.
    ''' </summary>
    Public Sub Configuraciones()

        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim AppPath As String = ensamblado.Location
        Dim appPath2 As String = AppPath
        appPath2 = Path.GetDirectoryName(AppPath)

        ' The settings file is looked up next to the running assembly, not in the working
        ' directory.
        Dim arquivo As New FileInfo(appPath2 & "\ElriVo.xml")
        Dim config As New XmlDocument()
        config.Load(arquivo.FullName)

        ' Each add node is tested against all three keys on its own. For "Linea", a value of "1"
        ' maximizes the form and any other value gives a normal window.
        For Each node As XmlNode In config("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Linea" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = "LineaColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = "LineaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next node
    End Sub

    ''' <summary>
    ''' Writes the current settings back into ElriVo.xml. Only nodes that already exist are updated,
    ''' and a missing key is never added.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim AppPath As String = ensamblado.Location
        Dim appPath2 As String = AppPath
        appPath2 = Path.GetDirectoryName(AppPath)

        Dim arquivo As New FileInfo(appPath2 & "\ElriVo.xml")
        Dim config As New XmlDocument()

        config.Load(arquivo.FullName)
        For Each node As XmlNode In config("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Linea" Then
                    ' Minimized counts as not maximized, so it is stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = "LineaColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If

                If node.Attributes.GetNamedItem("key").Value = "LineaColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next node
        ' The whole document is rewritten, so other sections of the file are kept as they were
        ' loaded.
        config.Save(arquivo.FullName)
    End Sub

    ''' <summary>
    ''' Attaches the Esc handler and applies fonts and fore colours by control kind. Each font size
    ''' is the configured TAMANO value plus 0.25, so a TAMANO1 of 8 gives 8.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TamanoLetra1 As Single = TAMANO1 + 0.25
        Dim TamanoLetra2 As Single = TAMANO2 + 0.25
        Dim TamanoLetra3 As Single = TAMANO3 + 0.25
        Dim TamanoLetra4 As Single = TAMANO4 + 0.25
        Dim hijo As Control
        ' Only direct children of elControl are visited. Controls nested inside a GroupBox or
        ' panel keep their designer font and colour.
        For Each hijo In elControl.Controls
            ' Every direct child gets Salir. TextBox1 and TextBox2 also have their own KeyPress
            ' handlers, and both handlers run for each key.
            AddHandler hijo.KeyPress, AddressOf Salir

            ' The match is on the exact runtime type name, so a subclass with a different name is
            ' not styled.
            If hijo.GetType.Name = "TextBox" Or hijo.GetType.Name = "RadioButton" Or hijo.GetType.Name = "TxtConta" Or hijo.GetType.Name = "ComboBox" Then
                hijo.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, 0)
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed((CONCOLOR1)), sentFuncion.ColorGreen((CONCOLOR1)), sentFuncion.ColorBlue((CONCOLOR1)))
            End If

            If hijo.GetType.Name = "Label" Or hijo.GetType.Name = "GroupBox" Then
                hijo.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, 0)
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed((CONCOLOR2)), sentFuncion.ColorGreen((CONCOLOR2)), sentFuncion.ColorBlue((CONCOLOR2)))
            End If

            If hijo.GetType.Name = "CheckBox" Then
                hijo.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, 0)
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed((CONCOLOR4)), sentFuncion.ColorGreen((CONCOLOR4)), sentFuncion.ColorBlue((CONCOLOR4)))
            End If
            If hijo.GetType.Name = "Button" Then
                hijo.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, 0)
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed((CONCOLOR3)), sentFuncion.ColorGreen((CONCOLOR3)), sentFuncion.ColorBlue((CONCOLOR3)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Esc (character 27) closes the form from any control that has this handler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: grabar and cancelar are disabled and every other action is enabled.
    ''' DeshabilitarBotones is its exact inverse for edit mode.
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

    ''' <summary>
    ''' A message of "0" shows nothing, so a caller can pass "0" through without a popup.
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
    ''' Reloads ds only when CargarDatos is set and then clears the flag. Later navigation reuses
    ''' the cached list until an action sets the flag again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = datosLinea.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
            ' DataSet table lookup falls back to a case-insensitive match, so "table" finds the
            ' "Table" table when it is the only one with that name.
            dtCodigo = ds.Tables("table")
        End If
    End Sub

    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
    End Sub

    Public Sub texto()
        Me.Text = PRODUCTO2
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        ' TextBox4 stays hidden but carries the record's codlinea, which Eliminar and
        ' AsignarDataBinds read.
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
    ''' Order matters: the fonts and the texts are set before configuration is read, and the buttons
    ''' are in browse mode before the first load binds data.
    ''' </summary>
    Private Sub Linea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' <summary>
    ''' Enters edit mode with empty fields. cmdGrabar keeps the "&amp;Grabar" caption, so Grabar
    ''' will insert.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        End Try
    End Sub
    Public Sub Modificar()
        Try
            ' The code is the update key, so it is locked while the record is modified. Grabar and
            ' Cancelar unlock it.
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            ' This caption is the only signal Grabar and Cancelar use to tell a modification from
            ' a new record.
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Requires a non-blank code and description, then inserts or updates according to the
    ''' cmdGrabar caption. If either field is blank, the form stays in edit mode and focus goes to
    ''' the missing field.
    ''' </summary>
    Public Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar una descripción")
            TextBox2.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                If datosLinea.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    ' After a failed insert the fields are cleared; after a failed update they are
                    ' kept.
                    Limpiar()
                End If
            End If
            If cmdGrabar.Text = "&Grabar Mod." Then
                If datosLinea.Modificar(TextBox1.Text, TextBox2.Text,
                                                UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            ' The list is marked stale in both modes. After an update it is only fetched again on
            ' the next navigation.
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                ' After an insert, the freshly loaded list moves to its last row; with 5 rows the
                ' position becomes 4.
                BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
                AsignarDataBinds(ds)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode. A cancelled modification only restores the caption and keeps the shown
    ''' values, while a cancelled new record clears the fields and reloads the list.
    ''' </summary>
    Public Sub Cancelar()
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
        ' Val of an empty or non-numeric TextBox4 is 0, meaning no record is bound, so nothing is
        ' deleted.
        If Val(TextBox4.Text) = 0 Then
            'Nada
        Else
            Dim MensajeAdvertencia As New frmMensaje
            MensajeAdvertencia.lblMensaje.Text = "Esta seguro de eliminar la Linea " + TextBox2.Text + "?"
            MensajeAdvertencia.ShowDialog()
            If MensajeAdvertencia.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The id comes from the hidden TextBox4, not from the visible code, and the list
                ' is reloaded only when the delete succeeds.
                If datosLinea.Eliminar(CLng(TextBox4.Text)) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each move loads the list if it is stale, sets the position in ds, then copies the new row's
    ''' fields into the text boxes.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' CurrencyManager clamps Position to the valid range, so Anterior on the first row and
        ' Siguiente on the last row stay in place.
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
    ''' Opens the search dialog, then reads Campo_clave_tablas; a value of 0 means nothing was
    ''' chosen. After a choice, the list is reloaded, the chosen record is shown directly, and the
    ''' browse position is moved to match it.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA",
                                "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
        'Aquí hay que tomar el valor del id a buscar que retorna el buscador
        'y actualizar el datasource correspondiente
        If Campo_clave_tablas <> 0 Then
            CargarDatos = True
            VerificarDatos()
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            Dim i As Integer = 0
            With dtCodigo
                ' When a match is found, Exit For leaves i at its 1-based row number. With 3 rows
                ' and a match on the second, i is 2 and the position becomes 1. With no match, the
                ' loop ends with i at 4.
                For i = 1 To .Rows.Count
                    If .Rows(i - 1)("CODLINEA") = Campo_clave_tablas Then
                        Exit For
                    End If
                Next i
            End With
            Me.BindingContext(ds, "Table").Position = i - 1
            ' No match means position 3 was clamped to the last row, so the text boxes are
            ' refilled from that row instead of the searched record.
            If i > dtCodigo.Rows.Count Then
                AsignarDataBinds(ds)
            End If
        End If
    End Sub
    ''' <summary>
    ''' TextBox4 stays bound to ds so it follows the position. Its codlinea fetches the matching
    ''' record into DsMover, whose values fill TextBox1 and TextBox2 when their bindings are added.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox4.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.codlinea"))
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = datosLinea.DsRecorrerDescripcion(Val(TextBox4.Text()))
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMLINEA"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.Deslinea"))

        ' Removing the bindings right away leaves the copied text in place as plain editable text,
        ' with no link back to DsMover.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Does the same as AsignarDataBinds but fetches by the given code instead of TextBox4, and
    ''' leaves TextBox4's binding alone.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = datosLinea.DsRecorrerDescripcion(parametro_busqueda)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMLINEA"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.Deslinea"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is swallowed through e.Handled. Enter therefore
        ' moves focus to TextBox2 only if StringCadena contains it.
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                ' Enter goes to Grabar while in edit mode, and to Nuevo while browsing.
                If cmdGrabar.Enabled = True Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down both jump to the other text box, since there are only two editable fields.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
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
    ''' <summary>
    ''' After the code field passes validation, crear_validated_codigo receives the grabar button,
    ''' both text boxes and the table and column names. Its message goes through Mensaje, where "0"
    ''' shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim msg As String
        msg = sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2,
                                          "CODLINEA", "LINEA", "NUMLINEA", EmpCodigo)
        Mensaje(msg)
    End Sub

    Private Sub cmdReporte_Click(sender As Object, e As EventArgs) Handles cmdReporte.Click
        InformeLinea()
    End Sub

    ''' <summary>
    ''' The report title is built from the form caption, which texto sets to PRODUCTO2.
    ''' </summary>
    Private Sub InformeLinea()
        VerListado(informe.infLinea(1, "Listado de " & Me.Text))
    End Sub
End Class
End Namespace
