' Windows Forms maintenance screen for Talle records. It loads the current company's codes into a
' DataSet and moves through them with Primero, Anterior, Siguiente and Ultimo, showing each code
' in TextBox1 and a description fetched separately into TextBox2. Nuevo and Modificar switch the
' form into edit mode by swapping which buttons are enabled, and Grabar tells insert from update
' by the caption on cmdGrabar before calling sentTalle. The CargarDatos flag is shared state:
' saving, cancelling or deleting sets it, so the next VerificarDatos call reloads the DataSet.
' Window state and the two gradient colours are read from ElriVo.xml on load and written back on
' closing.
Namespace stock
Partial Public Class Talle
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object behind every load, insert, update, delete and description lookup on this
    ''' form.
    ''' </summary>
    Dim sentTalle As New sentTalle.frmTalle
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema


#Region "Variables"
    ''' <summary>
    ''' Reload flag read by VerificarDatos. It starts True so the first navigation or load fills ds,
    ''' and Grabar, Cancelar and Eliminar set it back to True after they change the data.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the list of codes for the company, in a table reached through the "Table" binding
    ''' path. Every BindingContext position used for navigation belongs to this DataSet.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds only the description row for the code shown. It is replaced on each AsignarDataBinds
    ''' or AsignarDataBindsBuscar call.
    ''' </summary>
    Dim DsMover As New DataSet
    Dim Color1 As String
    Dim Color2 As String
    'Sistema  y modulo
    Dim CodSistemas As Long = 2
    Dim CodModulo As String = 208
#End Region
    ''' <summary>
    ''' Same table as ds's "table", kept so Buscar can scan rows by NUMTALLE to find the position of
    ''' a searched code.
    ''' </summary>
    Dim dtCodigo As DataTable

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        ' These names are what Color_Closing writes to the settings file, and Configuraciones
        ' reads them back with AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour instead of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim areaForm As Drawing2D.LinearGradientBrush
        Try
            ' A zero-size client rectangle, as when the form is minimised, makes the brush
            ' constructor throw. The empty Catch swallows that, and areaForm stays Nothing, so the
            ' Finally check skips Dispose.
            areaForm = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(areaForm, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not (areaForm Is Nothing) Then areaForm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Refresh repaints the whole form, so the gradient is recomputed for the new size rather than
    ''' only the newly exposed strip.
    ''' </summary>
    Private Sub CargoContacto_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the Usuario section of ElriVo.xml, located beside the running assembly, and applies
    ''' the Talle entries. A value of "1" maximises the form and anything else gives a normal
    ''' window. TalleColor1 and TalleColor2 are turned into the gradient colours through AColor.
    ''' Entries that are not "add" elements are ignored.
    ''' </summary>
    Sub Configuraciones()
        Dim assemblyInfo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strInfo As String = assemblyInfo.Location
        Dim fi As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(strInfo) & "\ElriVo.xml")
        Dim myXmlDocument As New System.Xml.XmlDocument()
        myXmlDocument.Load(fi.FullName)
        Dim myNode As Xml.XmlNode
        For Each myNode In myXmlDocument("configuration")("Usuario")
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value = "Talle" Then
                    If myNode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If myNode.Attributes.GetNamedItem("key").Value = "TalleColor1" Then TopLeftColor.Color = Global.Funcion.Funcion.AColor(myNode.Attributes.GetNamedItem("value").Value.ToString)
                If myNode.Attributes.GetNamedItem("key").Value = "TalleColor2" Then BottomRightColor.Color = Global.Funcion.Funcion.AColor(myNode.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones, run on closing. It rewrites the same three keys in ElriVo.xml
    ''' from the current window state and from Color1 and Color2, then saves the file in place. Only
    ''' keys already present are updated, and no new entries are created.
    ''' </summary>
    Private Sub Color_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assemblyInfo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strInfo As String = assemblyInfo.Location
        Dim fi As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(strInfo) & "\ElriVo.xml")
        Dim myXmlDocument As New System.Xml.XmlDocument()
        myXmlDocument.Load(fi.FullName)
        Dim myNode As Xml.XmlNode
        For Each myNode In myXmlDocument("configuration")("Usuario")
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value = "Talle" Then
                    If WindowState = FormWindowState.Maximized Then
                        myNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        myNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If myNode.Attributes.GetNamedItem("key").Value = "TalleColor1" Then myNode.Attributes.GetNamedItem("value").Value = Color1
                If myNode.Attributes.GetNamedItem("key").Value = "TalleColor2" Then myNode.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        myXmlDocument.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, because the loop does not recurse into
    ''' containers. Controls are matched by exact type-name string, so a subclass whose type name is
    ''' not listed keeps its designer font and colour.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sFunciones As New Funcion.Funcion
        Dim tamaño1 As Single = CType(TAMANO1 + 0.25, Single)
        Dim tamaño2 As Single = CType(TAMANO2 + 0.25, Single)
        Dim tamaño3 As Single = CType(TAMANO3 + 0.25, Single)
        Dim tamaño4 As Single = CType(TAMANO4 + 0.25, Single)
        For Each ctrl As Control In elControl.Controls
            If ctrl.[GetType]().Name = "TextBox" Or ctrl.[GetType]().Name = "RadioButton" Or ctrl.[GetType]().Name = "TxtConta" Or ctrl.[GetType]().Name = "ComboBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The red, green and blue parts come from the shared colour value through
                ' ColorRed, ColorGreen and ColorBlue. Each part is cast to Byte, so it must fall
                ' between 0 and 255.
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sFunciones.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(sFunciones.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(sFunciones.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If ctrl.[GetType]().Name = "Label" Or ctrl.[GetType]().Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamaño2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sFunciones.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(sFunciones.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(sFunciones.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If ctrl.[GetType]().Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sFunciones.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(sFunciones.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(sFunciones.ColorBlue(CONCOLOR4), Byte), Integer))
            End If

            If ctrl.[GetType]().Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamaño3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sFunciones.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sFunciones.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sFunciones.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Browse mode: every navigation and action button is on, while Grabar and Cancelar are off
    ''' until an edit starts.
    ''' </summary>
    Sub HabilitarBotones()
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
    ''' Edit mode, the exact inverse of HabilitarBotones. Navigation is blocked so the shown row
    ''' cannot change under an unsaved edit.
    ''' </summary>
    Sub DeshabilitarBotones()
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
    ''' The string "0" means nothing to show, so callers such as TextBox1_Validated can pass a
    ''' result straight through. Any other text is shown in an auto-hiding popup.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

#Region "Metodos Funciones"

    ''' <summary>
    ''' Loads only when CargarDatos is set. The data set is replaced, the first row is shown through
    ''' AsignarDataBinds, and dtCodigo is refreshed for Buscar. While the flag is False, navigation
    ''' reuses the cached rows.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = sentTalle.DsRecorrerCodigo(EmpCodigo)
            Call AsignarDataBinds(ds)
            CargarDatos = False
            dtCodigo = ds.Tables("table")
        End If
    End Sub
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    Sub texto()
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

        Tool.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Tool.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(Me.cmdBuscar, "Busca registros")
    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Order matters here. Fonts, labels and saved settings are applied before the buttons are
    ''' enabled, and VerificarDatos runs last so the first record fills the cleared text boxes.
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

#End Region

#Region "Metodos"

    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Call Limpiar()
            Me.TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The code box becomes read-only because it identifies the row being updated. The changed
    ''' cmdGrabar caption is the only marker Grabar and Cancelar use to recognise modify mode.
    ''' </summary>
    Sub Modificar()
        Try
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            Me.TextBox2.Focus()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Both fields must be non-blank after trimming. Otherwise focus returns to the empty box and
    ''' nothing is saved.
    ''' </summary>
    Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un codigo....")
            TextBox1.Focus()
        Else
            If TextBox2.Text.Trim = "" Then
                Mensaje("Debe cargar una descripcion....")
                TextBox2.Focus()
            Else
                ' Insert path, taken when the caption is still the plain "&Grabar". A failed
                ' insert clears the boxes, but the form still returns to browse mode below.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    If sentTalle.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                        Mensaje("Registro guardado correctamente")
                    Else
                        Mensaje("El registro no se ha guardado")
                        Limpiar()
                    End If
                End If
                ' The caption is not changed between these two checks, so only one of the insert
                ' and update paths runs per call.
                If Me.cmdGrabar.Text = "&Grabar Mod." And Me.cmdGrabar.Enabled = True Then
                    If sentTalle.Modificar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                        Mensaje("Registro Modificado")
                    Else
                        Mensaje("Registro No se Modifico")
                    End If
                End If

                TextBox1.ReadOnly = False
                HabilitarBotones()
                Me.cmdNuevo.Focus()
                ' Forces the next VerificarDatos to reload, so the new or changed row appears when
                ' navigating.
                CargarDatos = True

                ' After an update the caption is restored and the edited values stay on screen.
                ' After an insert the list is reloaded and the last row is shown, which is where a
                ' newly added record lands if the list is returned in insertion or code order.
                If Me.cmdGrabar.Text = "&Grabar Mod." Then
                    Me.cmdGrabar.Text = "&Grabar"
                Else
                    Limpiar()
                    VerificarDatos()
                    Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
                    Call AsignarDataBinds(ds)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode the same way Grabar does. In modify mode only the caption is reset. After a
    ''' cancelled Nuevo the boxes are cleared and the list is reloaded, which shows the first record
    ''' again.
    ''' </summary>
    Sub Cancelar()
        TextBox1.ReadOnly = False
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
    ''' Does nothing when no code is shown. The confirmation names the description, while the delete
    ''' itself is requested by code alone. The dialog is disposed whether or not the user confirmed.
    ''' </summary>
    Sub Eliminar()
        If TextBox1.Text.Trim.Length <> 0 Then
            Dim box As New frmMensaje
            box.lblMensaje.Text = "Esta seguro de eliminar el Talle " & TextBox2.Text & "?"
            box.ShowDialog()
            If box.DialogResult = DialogResult.Yes Then
                If sentTalle.Eliminar(TextBox1.Text) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            box.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Each navigation method ensures the data is loaded, moves the binding position and then
    ''' redraws the two boxes. Because positions outside the row range are clamped, Anterior on the
    ''' first row and Siguiente on the last row leave the record unchanged.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        Call AsignarDataBinds(ds)
    End Sub
    Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        Call AsignarDataBinds(ds)
    End Sub
    Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        Call AsignarDataBinds(ds)
    End Sub
    Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        Call AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' Opens the shared lookup over TALLE and reads the chosen key back from Campo_clave_tablas,
    ''' where 0 is treated as no selection. The description is fetched directly, then the matching
    ''' row index is looked up so later Anterior and Siguiente continue from the found record.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", "Buscar Talle", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            Dim indice As Integer = 0
            ' If no row matches, the loop ends with indice equal to Count + 1, so the position
            ' requested is Count. That value is clamped to the last row.
            For indice = 1 To dtCodigo.Rows.Count Step 1
                If dtCodigo.Rows(indice - 1).Item("NUMTALLE") = Campo_clave_tablas Then
                    Exit For
                End If
            Next
            Me.BindingContext(ds, "table").Position = indice - 1
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The bindings are used only to copy values once. Adding the NumTalle binding pushes the
    ''' current row's code into TextBox1, and that text then drives the description lookup into
    ''' DsMover. Clearing both bindings afterwards leaves the text in the boxes while detaching
    ''' them, so typing never writes back into ds or DsMover.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NumTalle"))
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentTalle.DsRecorrerDescripcion(Me.TextBox1.Text, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DesTalle"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Same one-time copy as AsignarDataBinds, but only the description is bound. Buscar has
    ''' already written the code into TextBox1 itself.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentTalle.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DesTalle"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Swallows any key not in the allowed set by marking it handled. The set is Spanish letters
    ''' including ñ and accented vowels, digits, / &amp; # @, space, Backspace and Enter. For
    ''' example "%" gives InStr 0 and is dropped. Enter is allowed so that it can move focus to the
    ''' description box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim permitidos As String
        permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & ChrW(Keys.Back) & ChrW(Keys.Enter) & " "
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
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

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim permitidos As String
        permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & ChrW(Keys.Back) & ChrW(Keys.Enter) & " "
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter continues to Grabar while an edit is open. In browse mode it goes to Nuevo
            ' instead.
            If KeyAscii = 13 Then
                If Me.cmdGrabar.Enabled = True Then
                    Me.cmdGrabar.Focus()
                Else
                    Me.cmdNuevo.Focus()
                End If

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down both simply toggle focus between the two text boxes, since the form has only two
    ''' fields.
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
    ''' Runs after the code box loses focus with valid input. The shared helper receives the save
    ''' button, both boxes, the TALLE table with its NUMTALLE column and the company, and its
    ''' returned text is shown unless it is "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim mensaje_ As String
        mensaje_ = sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "NUMTALLE", "TALLE", "NUMTALLE", EmpCodigo)
        Me.Mensaje(mensaje_)
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeTalle()
    End Sub

    ''' <summary>
    ''' Builds the Talle listing, titled "Listado de" plus this form's caption, and passes it to
    ''' VerListado to display.
    ''' </summary>
    Private Sub InformeTalle()
        VerListado(informe.infTalle(1, "Listado de " & Me.Text))
    End Sub
End Class
End Namespace
