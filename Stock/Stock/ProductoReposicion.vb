' Runs a product stock-days lookup form with a diagonal gradient background, and keeps category
' record machinery (insert, modify, delete, navigate, report) behind buttons that Load and Limpiar
' hide. Load restores window state and colours from an XML file beside the assembly, and _Closing
' writes them back under keys derived from the form's Name. The user types or searches a product
' code in TextBox1. Leaving that box runs a scalar SQL function over the Fecha2–Fecha4 date range
' and puts the result in TextBox2. Record navigation reads keys from dtCodigo through the form's
' BindingContext, and the CargarDatos flag decides when that list is fetched again.
Imports System.IO
Imports System.Configuration
Imports System.Reflection
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Namespace Stock
Partial Public Class ProductoReposicion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Category data object: every insert, modify, delete and DsRecorrer* lookup on this form goes
    ''' through it.
    ''' </summary>
    Dim sentcategoria As New SentCategoria.Categoria
    ''' <summary>
    ''' True means dtCodigo must be fetched again before the next navigation. It starts True so the
    ''' first navigation loads data, and Grabar, Cancelar and Eliminar set it back to True after
    ''' data may have changed.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Category keys for the company. The BindingContext position over this table chooses which
    ''' record navigation shows.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail rows for the single key currently shown, fetched again on each binding pass.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order: 1 when the user typed "2" on right-clicking the report button, otherwise 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names kept here so _Closing can save them; set both from the XML file and from
    ''' ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Refresh repaints with the new gradient. Color.Name gives a known colour name, or the hex
    ''' ARGB text for custom colours, and that text is what gets saved.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a gradient from the top-left colour to the
    ''' bottom-right colour. LinearGradientBrush throws on a zero-width or zero-height rectangle
    ''' (for example, when minimised), and the empty Catch lets that paint pass end without filling.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim backBrush As Brush

        Try
            backBrush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, ClientRectangle)
        Catch
        Finally
            ' The brush is disposed only if its construction succeeded.
            If Not backBrush Is Nothing Then backBrush.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans the whole client area, so a full repaint on resize keeps it from showing
    ''' stale bands in newly exposed regions.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the XML file in the executing assembly's folder and expects add elements with key and
    ''' value attributes under configuration/Usuario. For a form named X, key X sets window state
    ''' ("1" maximised, any other value normal), and keys XColor1 and XColor2 hold colour text
    ''' converted by AColor. A missing file or element makes Load fail with an exception.
    ''' </summary>
    Private Sub Configuraciones()
        Dim TargetApp As Assembly
        Dim ArchivoXML As FileInfo
        TargetApp = [Assembly].GetExecutingAssembly

        Dim s As String = TargetApp.Location()
        Dim strDirectorioArchivoFuente As String
        strDirectorioArchivoFuente = s
        strDirectorioArchivoFuente = Path.GetDirectoryName(s)
        ArchivoXML = New FileInfo(strDirectorioArchivoFuente & "\ElriVo.xml")
        Dim source As New XmlDocument()
        source.Load(ArchivoXML.FullName)
        For Each Nodo As XmlNode In source.Item("configuration").Item("Usuario")
            ' Skips non-element children such as comments, whose node name is "#comment".
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color1 = TopLeftColor.Color.Name.ToString
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the file at close, overwrites the values of matching
    ''' keys and saves. Because the file is reread, entries other forms changed meanwhile are kept.
    ''' Only existing keys are updated; no add element is created, so a form without entries saves
    ''' nothing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Dim TargetApp As Assembly
        Dim ArchivoXML As FileInfo
        TargetApp = [Assembly].GetExecutingAssembly

        Dim s As String = TargetApp.Location()
        Dim strDirectorioArchivoFuente As String
        strDirectorioArchivoFuente = s
        strDirectorioArchivoFuente = Path.GetDirectoryName(s)
        ArchivoXML = New FileInfo(strDirectorioArchivoFuente & "\ElriVo.xml")
        Dim source As New XmlDocument()
        source.Load(ArchivoXML.FullName)
        For Each Nodo As XmlNode In source.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimised is stored as "0", the same as normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If


            End If
        Next
        ' Writes the whole document back to the same path.
        source.Save(ArchivoXML.FullName)
    End Sub

    ''' <summary>
    ''' Wired to the form's KeyPress in Texto; Esc (27) closes the form and so triggers _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: everything is enabled except Grabar and Cancelar, which are the exact
    ''' complement of DeshabilitarBotones.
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
    ''' <summary>
    ''' Edit mode: only Grabar and Cancelar stay usable, so navigation cannot move away from an
    ''' unsaved record.
    ''' </summary>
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
    ''' Fetches the key list only when flagged, so repeated Next/Previous clicks reuse one table and
    ''' keep its BindingContext position. It rebinds the controls, then clears the flag.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentcategoria.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 is the "no record loaded" state that Eliminar checks for.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label4.Text = ""
        OcultarBotones()
    End Sub
    Private Sub OcultarBotones()
        Me.cmdNuevo.Visible = False
        Me.cmdModificar.Visible = False

        Me.cmdGrabar.Visible = False
        Me.cmdCancelar.Visible = False

        Me.cmdEliminar.Visible = False
        Me.cmdBuscar.Visible = False

        Me.cmdPrimero.Visible = False
        Me.cmdAnterior.Visible = False
        Me.cmdSiguiente.Visible = False
        Me.cmdUltimo.Visible = False
        Me.cmdReporte.Visible = False
    End Sub


    ''' <summary>
    ''' Creates the two tables that VerificarDatos and AsignarDataBinds clear. It must run before
    ''' either one, which Load guarantees.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"


        Label3.Text = "Dias Inventario"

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
        '------------------------------------------------------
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
        '-----------------------------------------------------------
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters here. Texto creates the tables and wires Esc, and then Configuraciones
    ''' restores the window and colours.
    ''' </summary>
    Private Sub ProductoReposicion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)

        Texto()
        Configuraciones()

        TextBox1.Enabled = True
        TextBox1.Focus()
        OcultarBotones()
        ' Turning the short date string back into a DateTime drops the time of day. If today is
        ' day D, Fecha2 shows D minus 60 and Fecha4 shows D, which is the default range for the
        ' stock-days query.
        Dim day As DateTime = Now.ToShortDateString
        day = day.AddDays(-60)
        Me.Fecha2.Text = day
        Me.Fecha4.Text = Now.ToShortDateString
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Left click prints the report in the order chosen earlier by right-click in
    ''' cmdReporte_MouseDown.
    ''' </summary>
    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infCategoria()
    End Sub

    ''' <summary>
    ''' Enters edit mode with empty fields; the Grabar caption left as "&amp;Grabar" tells Grabar to
    ''' insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Me.TextBox1.Enabled = True
        Me.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The "&amp;Grabar Mod." caption is the mode flag that Grabar and Cancelar read. ReadOnly
    ''' keeps the code from changing during an edit.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Requires a code and a description, then inserts or modifies according to the Grabar caption.
    ''' On a failed save, Exit Sub leaves the form in edit mode so the user can retry.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            Me.TextBox2.Focus()
        Else
            If Me.cmdGrabar.Text = "&Grabar" Then
                If sentcategoria.Insertar(TextBox1.Text, TextBox2.Text, "Categoria de Productos", UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                ' Tag holds the numeric key bound from CODCATEGORIA; Val turns it into a number.
                If sentcategoria.Modificar(Val(Me.TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Categoria de Productos", UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            ' Forces the next VerificarDatos call to fetch the list again so it includes the
            ' change.
            CargarDatos = True
            ' After a modify, the fields keep the edited values. After an insert, the list is
            ' reloaded and moved to its last row.
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving, following the same modify-or-insert split that Grabar uses
    ''' after a save.
    ''' </summary>
    Private Sub Cancelar()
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
    ''' Does nothing when no record is loaded (Tag 0), and asks for Yes in frmMensaje before
    ''' deleting.
    ''' </summary>
    Private Sub Eliminar()

        If Val(TextBox1.Tag) <> 0 Then

            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frm.ShowDialog()

            If frm.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                If sentcategoria.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Categoria de Productos", UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True

                    VerificarDatos()

                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frm.Dispose()
        End If


        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' The navigation methods load the list if flagged, then move the position. CurrencyManager
    ''' clamps the position to 0..Count-1, so Previous on the first row stays put.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Campo_clave_tablas is 0 when the search picked nothing, and then the current fields stay
    ''' unchanged.
    ''' </summary>
    Private Sub Buscar()

        Buscar_Tabla(" CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria de Productos", "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            Me.TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Binding Tag to dtCodigo pushes the current row's key into TextBox1. That key fetches the
    ''' detail rows whose code and description fill the boxes. Removing all bindings afterwards
    ''' leaves the pushed values as plain text, so edits never write back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCATEGORIA"))

        dtDescripcion.Rows.Clear()
        ' Reads the key that the Tag binding above has just pushed.
        dtDescripcion = sentcategoria.DsRecorrerDescripcion(Val(Me.TextBox1.Tag))
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCATEGORIA"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCATEGORIA"))

        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds but uses a key from the search instead of the navigation position;
    ''' Tag is set by the caller.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = sentcategoria.DsRecorrerDescripcion(parametro)
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCATEGORIA"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCATEGORIA"))

        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' A character missing from StringCadena is swallowed, so Enter (13) and '*' (42) only take
    ''' effect if StringCadena contains them. Enter moves focus to cmdLimpiar, and leaving TextBox1
    ''' that way raises Validated.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.cmdLimpiar.Focus()

        End If

        If KeyAscii = 42 Then
            ' '*' opens a product search. A chosen product sets Tag to its key, Text to its number
            ' and Label4 to its description, and the '*' itself is never typed.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label4.Text = Campo_descripcion_tablas

            End If
            KeyAscii = 0

        End If
        ' Setting Handled keeps any rejected character out of the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Uses the same character filter and Enter behaviour as TextBox1, without the search.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.cmdLimpiar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Up and Down move between the two boxes.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs once focus has left TextBox1. It shows the message from descripcion_rango, then asks
    ''' FN_DIAS_STOCK for the product in Tag, the branch and the two dates. With Tag 15, SucCodigo 2
    ''' and dates a and b, the query is SELECT * FROM [dbo].[FN_DIAS_STOCK](15,2,'a','b').
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        If Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            StockDias = funcion.ExecuteScalar("SELECT  * FROM [dbo].[FN_DIAS_STOCK](" & TextBox1.Tag & "," & SucCodigo & ",'" & Fecha2.FechaCadena.Replace("'", "''") & "','" & Fecha4.FechaCadena.Replace("'", "''") & "')")

        Else
            ' With either date blank, the result is 0 and no query is run.
            StockDias = 0

        End If
        TextBox2.Text = StockDias

    End Sub

    ''' <summary>
    ''' Builds the category report with the chosen order and shows it non-modally in a maximised
    ''' viewer.
    ''' </summary>
    Private Sub infCategoria()
        Ver = New VerInformes
        reporte = New Reportes.InfCategoria
        reporte.SetDataSource(informe.infCategoria(tipo, "Listado de Categorias de Productos"))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


    ''' <summary>
    ''' InputBox returns an empty string on Cancel, which, like any answer other than "2", selects
    ''' order 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim s As String
            s = InputBox("Ingrese el orden del reporte" & vbCrLf & _
                         "1 Orden Alfabético" & vbCrLf & _
                         "2 Orden Numerico", , , )
            If s = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If

    End Sub


    ''' <summary>
    ''' Enter in either text box lands focus here, so this button is where input moves after a value
    ''' is typed.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
        Me.TextBox1.Focus()
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
