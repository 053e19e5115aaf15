' Maintains a list of codes with descriptions for the current company (EmpCodigo), read and
' written through sentEstadoReparto. Load styles the controls, restores window size and gradient
' colours from ElriVo.xml, then fills ds once. Navigation moves the row position on ds, and the
' details for the current code are fetched into DsMover. The caption of cmdGrabar is the only mode
' flag: "&Grabar" inserts and "&Grabar Mod." updates. CargarDatos marks ds for reload after a
' save, cancel or delete, and Closing writes the window state and colours back to ElriVo.xml.
Option Explicit On
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Drawing.Drawing2D
Namespace Stock
Partial Public Class frmEstadoReparto
    ''' <summary>
    ''' The single data-access object behind loading, inserting, modifying and deleting records on
    ''' this form.
    ''' </summary>
    Dim sentEstadoReparto As New SentEstadoReparto.EstadoReparto
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' True means ds is stale, so the next VerificarDatos re-reads it. It starts True so that Load
    ''' fills the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the company's full list. TextBox4 stays bound to its "Table" so that the row position
    ''' decides the current code.
    ''' </summary>
    Dim ds As DataSet = New DataSet
    ''' <summary>
    ''' Holds the detail row for one code, fetched again on every move or search.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color1 and Color2 are set only by ColorChanged and read only by the Closing handler.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Keeps the colour names so the Closing handler can write them back to ElriVo.xml. The
    ''' refresh repaints the gradient with the new colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        MyBase.Refresh()
        ' Color.Name gives a known colour's name, such as "Red", or the hex ARGB digits for a
        ' custom colour. That text is what gets stored in ElriVo.xml.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' in place of the plain background. Drawing errors are swallowed, and the Finally always
    ''' disposes the brush.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize must repaint it or stretched areas
    ''' keep the old band.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        MyBase.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. The file must exist with a
    ''' configuration/Usuario element, and each add entry must carry key and value attributes, or
    ''' this throws during Load. A value of "1" maximises the window; anything else opens it normal.
    ''' </summary>
    Sub Configuraciones()
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String = a.Location
        Dim ruta As String = strPath
        ruta = Path.GetDirectoryName(strPath)
        Dim fi As New FileInfo(ruta & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)

        Dim elem As XmlNode
        For Each elem In doc("configuration")("Usuario")
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = "EstadoReparto" Then
                    If elem.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If elem.Attributes.GetNamedItem("key").Value = "EstadoRepartoColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elem.Attributes.GetNamedItem("key").Value = "EstadoRepartoColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads ElriVo.xml and rewrites only the three keys this form owns, then saves the whole
    ''' document, so other entries are kept. A key that is missing from the file is not added.
    ''' </summary>
    Private Sub EstadoRepartos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String = a.Location
        Dim ruta As String = strPath
        ruta = Path.GetDirectoryName(strPath)
        Dim fi As New FileInfo(ruta & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)

        Dim elem As XmlNode
        For Each elem In doc("configuration")("Usuario")
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = "EstadoReparto" Then
                    ' Only Maximized is stored as "1". Normal and Minimized both save "0", so a
                    ' minimised window reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        elem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elem.Attributes.GetNamedItem("key").Value = "EstadoRepartoColor1" Then
                    elem.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elem.Attributes.GetNamedItem("key").Value = "EstadoRepartoColor2" Then
                    elem.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl. There is no recursion, so controls inside a
    ''' GroupBox or panel are not reached. Matching uses the runtime type's short name, so a
    ''' subclass with a different name is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim func As New Funcion.Funcion
        Dim elementoC As Control
        ' Each size gets a quarter point added. For example, TAMANO1 = 8 gives 8.25 pt for text
        ' boxes, radio buttons, combo boxes and check boxes.
        Dim a1 As Single = TAMANO1 + 0.25
        Dim a2 As Single = TAMANO2 + 0.25
        Dim a3 As Single = TAMANO3 + 0.25
        Dim a4 As Single = TAMANO4 + 0.25
        For Each elementoC In elControl.Controls
            If elementoC.GetType.Name = "TextBox" Or elementoC.GetType.Name = "RadioButton" Or elementoC.GetType.Name = "TxtConta" Or elementoC.GetType.Name = "ComboBox" Then
                elementoC.Font = New Font("Microsoft Sans Serif", a1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elementoC.ForeColor = Color.FromArgb(func.ColorRed(CONCOLOR1), func.ColorGreen(CONCOLOR1), func.ColorBlue(CONCOLOR1))
            End If
            If elementoC.GetType.Name = "Label" Or elementoC.GetType.Name = "GroupBox" Then
                elementoC.Font = New Font("Microsoft Sans Serif", a2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elementoC.ForeColor = Color.FromArgb(func.ColorRed(CONCOLOR2), func.ColorGreen(CONCOLOR2), func.ColorBlue(CONCOLOR2))
            End If
            If elementoC.GetType.Name = "CheckBox" Then
                elementoC.Font = New Font("Microsoft Sans Serif", a1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elementoC.ForeColor = Color.FromArgb(func.ColorRed(CONCOLOR4), func.ColorGreen(CONCOLOR4), func.ColorBlue(CONCOLOR4))
            End If
            If elementoC.GetType.Name = "Button" Then
                elementoC.Font = New Font("Microsoft Sans Serif", a3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elementoC.ForeColor = Color.FromArgb(func.ColorRed(CONCOLOR3), func.ColorGreen(CONCOLOR3), func.ColorBlue(CONCOLOR3))
            End If
            ' A TxtConta already got its font and colour from the first block. Here it also gets
            ' the FORMATOCUENTA mask.
            If elementoC.GetType.Name = "TxtConta" Then
                CType(elementoC, TxtConta.TxtConta).Mask = FORMATOCUENTA
                elementoC.Refresh()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Browse mode: every action is on except Grabar and Cancelar. DeshabilitarBotones is the exact
    ''' opposite, edit mode, where only Grabar and Cancelar work.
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
    ''' "0" is the value meaning there is nothing to show, as returned through TextBox1_Validated.
    ''' Any other text appears in an auto-hiding popup.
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
    ''' Re-reads the list only when CargarDatos is set, so plain navigation does not query again.
    ''' Rebinding then loads the details for the current row's code.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = sentEstadoReparto.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' TextBox4 is hidden by texto but holds the internal code used by Modificar, Eliminar and
        ' Buscar.
        TextBox4.Text = ""
    End Sub
    Public Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripción"

        TextBox4.Visible = False

        ' Grabar, Cancelar and TextBox2_KeyPress compare cmdGrabar.Text with the exact string
        ' "&Grabar". Changing this caption breaks insert mode.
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
    ''' <summary>
    ''' Order matters here. Controls are styled first, captions are set before the XML settings are
    ''' applied, and the list is loaded last, while CargarDatos is still True.
    ''' </summary>
    Private Sub frmEstadoReparto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' Enters edit mode with the caption left at "&amp;Grabar", so Grabar will insert.
    ''' </summary>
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
            ' The code is fixed during an update. Only the description can change, and the record
            ' is found by the hidden TextBox4 code.
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            ' Switches Grabar to update mode. Grabar and Cancelar restore "&Grabar" when they
            ' finish.
            Me.cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    Public Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar una descripción")
            TextBox2.Focus()
            Exit Sub
        End If

        ' Two separate If blocks work because the caption is not changed between them, so exactly
        ' one of them runs.
        If Me.cmdGrabar.Text = "&Grabar" Then
            If sentEstadoReparto.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Limpiar()
            End If
        End If
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            ' Val turns the hidden code into a number. For example, "17" becomes 17, and an empty
            ' box becomes 0.
            If sentEstadoReparto.Modificar(Val(TextBox4.Text), TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        TextBox1.ReadOnly = False

        'Habilitar los mismos botones tanto para nuevo como modificar
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Every save marks the list stale. After an update, the reload waits until the next
        ' navigation.
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert, the list is reloaded now and the form shows its last row.
            Limpiar()
            VerificarDatos()
            Dim cantidad As Integer
            cantidad = Me.BindingContext(ds, "Table").Count
            Me.BindingContext(ds, "Table").Position = cantidad - 1
            AsignarDataBinds(ds)
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode the same way Grabar does. Cancelling a new record reloads the list and
    ''' shows its first row again, which replaces the cleared boxes.
    ''' </summary>
    Public Sub Cancelar()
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
    Public Sub Eliminar()
        ' A code of 0 means no record is loaded, so there is nothing to delete.
        If Val(TextBox4.Text) = 0 Then Exit Sub
        Dim Msg As New frmMensaje
        Msg.lblMensaje.Text = "Esta seguro de eliminar al chofer " & TextBox2.Text & "?"
        Msg.ShowDialog()

        ' Deletes only when the modal frmMensaje closed with Yes. Any other result leaves the
        ' record untouched.
        If Msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentEstadoReparto.Eliminar(TextBox4.Text) Then
                Limpiar()
                CargarDatos = True
                ' Reloads at once so the deleted record disappears and the boxes show the first
                ' remaining row.
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub
    Public Sub Primero()
        ' Each move first runs any pending reload, so positions refer to the current list.
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' The currency manager keeps Position within the list. On the first row, subtracting 1
        ' leaves it at 0.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        Dim cantidad As Integer
        VerificarDatos()
        ' For example, with 5 rows the last index is 4.
        cantidad = Me.BindingContext(ds, "Table").Count
        Me.BindingContext(ds, "Table").Position = cantidad - 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Buscar()
        'el ultimo campo por conjunto/reparto/flete/envase COM RET SCG FAC
        Buscar_Tabla("EstadoReparto", "DesEstadoReparto", "codEstadoReparto", "NumEstadoReparto", "Buscar Tipo de Vendedor", _
                                      "", "", "", "", "", "", "", "", "", "", "", "")

        ' Campo_clave_tablas carries the key picked in the search, and 0 means nothing was chosen.
        ' The key bypasses ds, so the list position does not move.
        If Campo_clave_tablas <> 0 Then
            TextBox4.Text = Campo_clave_tablas
            AsignarDataBindsBuscar((Campo_clave_tablas))
        End If
    End Sub
    Private Sub AsignarDataBinds(ByVal ds As Data.DataSet)
        TextBox4.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        ' This binding stays live, so moving the ds position updates TextBox4 before the details
        ' are read from it.
        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.codEstadoReparto"))

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentEstadoReparto.DsRecorrerDescripcion(Val(TextBox4.Text), EmpCodigo)

        ' Adding and then clearing these bindings copies the detail row's values into the boxes
        ' once. With no link kept, edits in the boxes never write back into DsMover.
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMEstadoReparto"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESEstadoReparto"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        ' Fetches the details for the picked key directly and fills the boxes the same one-time
        ' way.
        DsMover = sentEstadoReparto.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMEstadoReparto"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESEstadoReparto"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Keys not in this list (letters, accented vowels, digits, / & # @, space, Backspace and
        ' Enter) are swallowed. Enter moves focus to the description.
        Dim Cadena As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "
        If InStr(Cadena, Chr(KeyAscii)) = 0 Then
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
        ' Adds "*" to the allowed set, but "*" is never typed. It opens the search and is then
        ' swallowed.
        Dim Cadena As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(Cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter goes to Grabar while editing, otherwise to Nuevo.
                If Me.cmdGrabar.Enabled = True Then
                    Me.cmdGrabar.Focus()
                Else
                    Me.cmdNuevo.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                KeyAscii = 0
                Buscar()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down both move to the other box, since the form has only two fields.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The returned text, or "0" for nothing, is shown through Mensaje.
        Mensaje(sentFuncion.crear_validated_codigo(Me.cmdGrabar, TextBox1, TextBox2, "CODESTADOREPARTO", "ESTADOREPARTO", "NUMESTADOREPARTO", EmpCodigo))
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeLinea()
    End Sub

    ''' <summary>
    ''' Builds the listing report from informe.infEstadoReparto with this title. It opens a new
    ''' maximised viewer with the group tree hidden, without blocking this form.
    ''' </summary>
    Sub InformeLinea()
        Dim tituloReporte As String = "Listado de Estados de Reparto"

        Ver = New VerInformes
        reporte = New infLinea
        reporte.SetDataSource(informe.infEstadoReparto(tituloReporte))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
