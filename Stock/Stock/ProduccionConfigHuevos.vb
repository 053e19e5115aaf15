' Maintains a list of production rows, each linking four products (egg, born chick, discarded
' chick, discarded egg), and sends that list to the SentProduccionConfig data object for saving or
' deleting. Rows are kept in the in-memory table dtDetalle: typing or searching fills
' TextBox1–TextBox4 and their description labels, cmdNuevo goes through txtFocus to agregarDetalle
' to add or overwrite a row, and a click on the grid loads a row back for editing through Linea
' and estadoDetalle. Grabar sends the whole table to Insertar, and CargarDetalle rebuilds it from
' DsRecorrerDescripcion. Window state and the two gradient background colours are read from
' ElriVo.xml on load and written back on closing.
Imports System.Data.SqlClient
Imports System.Data.DataSet
Imports System.IO
Imports System.Xml
Imports System.Reflection


Namespace Stock
Partial Public Class ProduccionConfigHuevos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data object behind every database read and write on this form (DsRecorrerCodigo,
    ''' DsRecorrerDescripcion, Insertar, Eliminar, EliminarTodo), called with the form's Tag,
    ''' UsuCodigo and EmpCodigo.
    ''' </summary>
    Dim ag As New SentProduccionConfig.ProduccionConfigHuevo
    ''' <summary>
    ''' Reload flag: VerificarDatos refetches dtCodigo only while this is True and then clears it,
    ''' and Grabar and Cancelar set it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True

    ''' <summary>
    ''' Created in Texto, so any call that clears their rows must come after Load has run Texto;
    ''' both are replaced by the tables the data object returns.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Working copy of the rows, built by MakeTable in the constructor; LIN is kept equal to row
    ''' position + 1 so that Linea - 1 can be used as a row index.
    ''' </summary>
    Dim dtDetalle As DataTable
    ''' <summary>
    ''' 0 means the next MakeDataSet appends a row; 2 (set by CargarLinea) means it overwrites the
    ''' row at Linea - 1.
    ''' </summary>
    Dim estadoDetalle As Integer
    ''' <summary>
    ''' LIN value of the grid row picked with the mouse, so 1-based; 0 means no row is picked.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Colour names (Color.Name, a known-colour name or hex ARGB text) kept so _Closing can write
    ''' them to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' MakeTable must run before Limpiar, which clears dtDetalle's rows and would fail on a
        ' table that was never created.
        MakeTable()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours, and the names are stored for saving on
    ''' close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    'metodo que se usa para el fondo
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' Fills the whole client area with a diagonal gradient from TopLeftColor to
            ' BottomRightColor. A zero-sized client area, as when minimized, makes the brush
            ' constructor throw, and the empty Catch then leaves the background unpainted.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so its GDI+ handle is released even when painting
            ' fails.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    'segmento de codigo para que el color de fondo no titile en Resize
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A full repaint is needed because the gradient is stretched over ClientRectangle, so a
        ' partial repaint after a size change would leave stale bands.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the directory of the executing assembly and applies the settings whose
    ''' keys are built from the form's Name: Name itself for the window state, and Name &amp;
    ''' "Color1" / Name &amp; "Color2" for the gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        'Declaramos las Variables
        Dim Asm As [Assembly] = [Assembly].GetExecutingAssembly
        Dim Filename As String = Asm.Location
        Dim strPath As String = Filename
        strPath = System.IO.Path.GetDirectoryName(Filename)
        ' The file must exist and contain configuration/Usuario, or Load fails here with an
        ' exception.
        Dim arch As New FileInfo(strPath & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        'Cargamos el Documento XML
        doc.Load(arch.FullName)
        Dim nodo As XmlNode
        'Recorremos el Documento Xml, buscando la configuracion requerida
        For Each nodo In doc("configuration")("Usuario")
            If (nodo.Name = "add") Then
                ' Only the value "1" maximizes; any other value, including a missing one, gives a
                ' normal window.
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                    Color1 = TopLeftColor.Color.Name.ToString
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                    Color2 = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: writes the current window state ("1" maximized, "0" otherwise)
    ''' and the stored colour names into the same keys. Only keys already present in the file are
    ''' updated; the loop never adds nodes.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Declaramos las Variables
        Dim Asm As [Assembly] = [Assembly].GetExecutingAssembly
        Dim Filename As String = Asm.Location
        Dim strPath As String = Filename
        strPath = System.IO.Path.GetDirectoryName(Filename)
        Dim arch As New FileInfo(strPath & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        'Cargamos el Documento XML
        doc.Load(arch.FullName)

        Dim nodo As XmlNode
        'Recorremos el Documento Xml, buscando la configuracion requerida
        For Each nodo In doc("configuration")("Usuario")
            If (nodo.Name = "add") Then
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves over the same file every time the form closes.
        doc.Save(arch.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Attached to the form's KeyPress in Texto; Escape closes the form, which runs _Closing.
        If Tecla = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub HabilitarBotones()
        ' Adding is blocked while the form's Tag holds a nonzero record code; the other buttons go
        ' back to browse mode.
        If Me.Tag <> 0 Then
            cmdNuevo.Enabled = False
        Else
            cmdNuevo.Enabled = True
        End If
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
    End Sub

    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
    End Sub

    Private Sub VerificarDatos()
        ' Refetches dtCodigo and the bindings only when CargarDatos asks for it, so repeated calls
        ' do no extra database work.
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = ag.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        Label9.Text = ""
        estadoDetalle = 0
        ' Unlike LimpiarDetalle, this also empties dtDetalle, unbinds the grid and resets
        ' estadoDetalle to append mode.
        dtDetalle.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Clears only the entry controls; dtDetalle, the grid, Linea and estadoDetalle are left
    ''' unchanged.
    ''' </summary>
    Private Sub LimpiarDetalle()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        Label9.Text = ""
    End Sub

    Private Sub Texto()
        ' These two tables must exist before VerificarDatos or AsignarDataBinds clear their rows.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Huevo"
        Label3.Text = "Pollito Nacido"
        Label5.Text = "Pollito Descartado"
        Label8.Text = "Huevo Descartado"
        cmdNuevo.Text = "&Agregar"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        ' The Escape handler is attached here rather than by Handles, so it exists only once Load
        ' has run Texto.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Public Sub Nuevo()
        Try
            Limpiar()
            TextBox1.Focus()
        Catch x As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    Public Sub Modificar()
        Try
            DeshabilitarBotones()
            ' The button caption doubles as the mode flag: Grabar and Cancelar compare against
            ' "&Grabar Mod." to tell modify mode from add mode.
            cmdGrabar.Text = "&Grabar Mod."
            TextBox1.Focus()
        Catch x As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    Public Sub Grabar()
        ' DefaultView.Count counts only rows that are not deleted, so an empty table or one
        ' emptied by deletes stops the save here.
        If dtDetalle.DefaultView.Count = 0 Then
            Mensaje("Ingrese al menos un detalle") : TextBox1.Focus() : Exit Sub
        End If
        ' Insertar receives the whole dtDetalle table and is called only when the caption is
        ' "&Grabar"; a failed insert stops here and keeps the rows on screen.
        If cmdGrabar.Text = "&Grabar" Then
            If ag.Insertar(dtDetalle, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("Registro no se ha guardado") : Exit Sub
            End If
        End If
        CargarDatos = True
        ' In modify mode only the caption is restored; otherwise the rows are cleared and reloaded
        ' from the database, so the grid shows what was stored.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            CargarDetalle()
        End If
    End Sub

    Public Sub Cancelar()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' Same mode test as Grabar: leaving modify mode resets the caption, while cancelling in
        ' add mode discards the rows and triggers a reload through VerificarDatos.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Public Sub Eliminar()
        ' With a product in TextBox1, only the record in the form's Tag is deleted through
        ' Eliminar; with TextBox1 blank, the confirmation warns that every record goes and
        ' EliminarTodo is called.
        If TextBox1.Text.Trim <> "" Then
            If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Eliminar") = MsgBoxResult.Yes Then
                If ag.Eliminar(Val(Me.Tag), UsuCodigo, EmpCodigo) Then
                    Me.Tag = 0
                    LimpiarDetalle()
                    Mensaje("Registro Eliminado")
                    HabilitarBotones()
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        Else
            If MsgBox("¿Está seguro de eliminar? SE ELIMINARAN TODOS LOS REGISTROS", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Eliminar") = MsgBoxResult.Yes Then
                If ag.EliminarTodo(UsuCodigo, EmpCodigo) Then
                    Me.Tag = 0
                    Limpiar()
                    Mensaje("Registro Eliminado")
                    HabilitarBotones()
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fetches dtDescripcion for the form's Tag and binds each box's Tag/Text and each label to its
    ''' code, number and description columns.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = ag.DsRecorrerDescripcion(Val(Me.Tag))

        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODHUEVO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMHUEVO"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHUEVO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPOLLITOBB"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPOLLITO"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCPOLLITO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDESCARTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDESCARTE"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCDESCARTE"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODHUEVODESCARTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMHUEVODESCARTE"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHUEVODESCARTE"))
        ' The bindings are cleared again before returning, so none stay attached to dtDescripcion
        ' once this method ends.
        LimpiarDatabinds()
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label4.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label9.DataBindings.Clear()
    End Sub
    Private Sub VentasConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Texto comes first so the tables and handlers exist; CargarDetalle comes last so the rows
        ' load into a grid whose colours and window state are already set.
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        CargarDetalle()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        ' Adding is not done here: txtFocus receives the marker "linea" and gets focus, and its
        ' GotFocus handler runs agregarDetalle. This also makes the current box lose focus first,
        ' so its Validated check runs before the row is added.
        txtFocus.Text = "linea"
        txtFocus.Focus()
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
        ' The Eliminar button removes a grid row from dtDetalle; it does not call Eliminar, which
        ' deletes in the database.
        EliminarDetalle()
    End Sub
    Private Sub EliminarDetalle()
        Dim ln As Integer
        Dim dts As DataSet
        Dim Codigo As Long

        ' A row has to be picked in the grid first (Linea nonzero); without one, only the
        ' renumbering and grid refresh below run.
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, empDescripcion) = MsgBoxResult.Yes Then
                dts = New DataSet
                ' Linea is 1-based, so picking LIN 3 deletes row index 2. Linea is reset before
                ' the delete so a failed delete still leaves no row picked.
                ln = Linea - 1
                Linea = 0
                Try
                    dtDetalle.Rows(ln).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                ' Renumbers the remaining rows by position, so deleting LIN 2 of 4 turns LIN 3 and
                ' 4 into 2 and 3, keeping LIN = position + 1 for later clicks.
                For ln = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(ln).Item("Lin") = ln + 1
                Next
                estadoDetalle = 0
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Linea = 0
                estadoDetalle = 0
                TextBox1.Focus()
            End If
            LimpiarDetalle()
        End If
        ' Rebinds and moves the cursor to the last row; an empty table unbinds the grid and drops
        ' its style so no empty headers are left.
        If dtDetalle.Rows.Count <> 0 Then
            For i As Integer = 0 To dtDetalle.Rows.Count - 1
                dtDetalle.Rows(i).Item("LIN") = i + 1
            Next
            dgDetalle.DataSource = dtDetalle

            ' DataGridCell takes (row, column), so this selects the first column of the last row.
            Dim yy As Integer = dtDetalle.Rows.Count - 1
            Dim tt As New DataGridCell(yy, 0)
            dgDetalle.CurrentCell = tt
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox1.Focus()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Any character not in StringCadena is swallowed by setting Handled. Enter and '*' are
        ' only acted on when StringCadena contains them, because this test runs first.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = Keys.Enter Then
                TextBox2.Focus()
            End If
            ' Character code 42 ('*') opens the product search instead of being typed; a nonzero
            ' Campo_clave_tablas afterwards means a product was chosen, and its key, number and
            ' description fill the box Tag, Text and label.
            If Tecla = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0L, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = Keys.Enter Then
                TextBox3.Focus()
            End If
            If Tecla = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0L, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Arrow keys move between the entry boxes: from TextBox1 both Up and Down go to TextBox2, and
    ''' TextBox3's Down wraps to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Shows whatever text the shared check returns for this box. The check is given cmdGrabar,
        ' the box and its description label, with the product table and column names to look up.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label4, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label6, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = Keys.Enter Then
                TextBox4.Focus()
            End If
            If Tecla = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0L, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label6.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub CargarDetalle()
        Dim dtv As DataTable
        Dim i As Integer
        dtDetalle.Rows.Clear()
        ' Rows for the record in the form's Tag are fetched before Limpiar empties dtDetalle.
        dtv = ag.DsRecorrerDescripcion(Val(Me.Tag))

        ' Limpiar also resets estadoDetalle to 0, so each MakeDataSet call in the loop appends a
        ' row with LIN 1, 2, 3 and so on.
        Limpiar()
        Try
            For i = 0 To dtv.Rows.Count - 1
                TextBox1.Tag = dtv.Rows(i).Item("CODHUEVO")
                TextBox1.Text = dtv.Rows(i).Item("NUMHUEVO")
                Label2.Text = dtv.Rows(i).Item("DESCHUEVO")
                TextBox2.Tag = dtv.Rows(i).Item("CODPOLLITOBB")
                TextBox2.Text = dtv.Rows(i).Item("NUMPOLLITO")
                Label4.Text = dtv.Rows(i).Item("DESCPOLLITO")
                TextBox3.Tag = dtv.Rows(i).Item("CODDESCARTE")
                TextBox3.Text = dtv.Rows(i).Item("NUMDESCARTE")
                Label6.Text = dtv.Rows(i).Item("DESCDESCARTE")
                TextBox4.Tag = dtv.Rows(i).Item("CODHUEVODESCARTE")
                TextBox4.Text = dtv.Rows(i).Item("NUMHUEVODESCARTE")
                Label9.Text = dtv.Rows(i).Item("DESCHUEVODESCARTE")
                ' Each database row goes through the entry controls into MakeDataSet, the same
                ' path a typed row takes, and the controls are cleared afterwards.
                MakeDataSet()
                LimpiarDetalle()
            Next i
        Finally
            ' The Finally runs even if copying a row throws (for example on a null column value),
            ' so the grid still shows the rows copied so far before the exception carries on.
            MakeDataStyle()
            dgDetalle.DataSource = dtDetalle
            If dtDetalle.Rows.Count <> 0 Then
                Dim yy As Integer = dtDetalle.Rows.Count - 1
                Dim tt As New DataGridCell(yy, 0)
                dgDetalle.CurrentCell = tt
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()
    End Sub
    Private Sub MakeTable()
        ' The table name "dtDetalle" must match the MappingName in MakeDataStyle, or the grid
        ' ignores the style.
        dtDetalle = New DataTable("dtDetalle")

        Dim LIN As New DataColumn("LIN", GetType(Long))
        Dim CODHUEVO As New DataColumn("CODHUEVO", GetType(Long))
        Dim NUMHUEVO As New DataColumn("NUMHUEVO", GetType(String))
        Dim DESCHUEVO As New DataColumn("DESCHUEVO", GetType(String))
        Dim CODPOLLITO As New DataColumn("CODPOLLITOBB", GetType(Long))
        Dim NUMPOLLITO As New DataColumn("NUMPOLLITO", GetType(String))
        Dim DESCPOLLITO As New DataColumn("DESCPOLLITO", GetType(String))
        Dim CODDESCARTE As New DataColumn("CODDESCARTE", GetType(Long))
        Dim NUMDESCARTE As New DataColumn("NUMDESCARTE", GetType(String))
        Dim DESCDESCARTE As New DataColumn("DESCDESCARTE", GetType(String))

        Dim CODHUEVODESCARTE As New DataColumn("CODHUEVODESCARTE", GetType(Long))
        Dim NUMHUEVODESCARTE As New DataColumn("NUMHUEVODESCARTE", GetType(String))
        Dim DESCHUEVODESCARTE As New DataColumn("DESCHUEVODESCARTE", GetType(String))

        dtDetalle.Columns.Add(LIN)
        dtDetalle.Columns.Add(CODHUEVO)
        dtDetalle.Columns.Add(NUMHUEVO)
        dtDetalle.Columns.Add(DESCHUEVO)

        dtDetalle.Columns.Add(CODPOLLITO)
        dtDetalle.Columns.Add(NUMPOLLITO)
        dtDetalle.Columns.Add(DESCPOLLITO)

        dtDetalle.Columns.Add(CODDESCARTE)
        dtDetalle.Columns.Add(NUMDESCARTE)
        dtDetalle.Columns.Add(DESCDESCARTE)

        dtDetalle.Columns.Add(CODHUEVODESCARTE)
        dtDetalle.Columns.Add(NUMHUEVODESCARTE)
        dtDetalle.Columns.Add(DESCHUEVODESCARTE)

    End Sub

    Private Sub MakeDataSet()
        Dim Fila As DataRow
        Dim NumLin As Integer

        ' Edit mode overwrites the picked row in place and keeps its LIN, then returns to append
        ' mode.
        If estadoDetalle = 2 Then
            dtDetalle.Rows(Linea - 1).Item("CODHUEVO") = TextBox1.Tag
            dtDetalle.Rows(Linea - 1).Item("NUMHUEVO") = TextBox1.Text
            dtDetalle.Rows(Linea - 1).Item("DESCHUEVO") = Label2.Text
            dtDetalle.Rows(Linea - 1).Item("CODPOLLITOBB") = TextBox2.Tag
            dtDetalle.Rows(Linea - 1).Item("NUMPOLLITO") = TextBox2.Text
            dtDetalle.Rows(Linea - 1).Item("DESCPOLLITO") = Label4.Text
            dtDetalle.Rows(Linea - 1).Item("CODDESCARTE") = TextBox3.Tag
            dtDetalle.Rows(Linea - 1).Item("NUMDESCARTE") = TextBox3.Text
            dtDetalle.Rows(Linea - 1).Item("DESCDESCARTE") = Label6.Text
            dtDetalle.Rows(Linea - 1).Item("CODHUEVODESCARTE") = TextBox4.Tag
            dtDetalle.Rows(Linea - 1).Item("NUMHUEVODESCARTE") = TextBox4.Text
            dtDetalle.Rows(Linea - 1).Item("DESCHUEVODESCARTE") = Label9.Text

            Linea = 0
            estadoDetalle = 0
        Else
            ' Append mode: with 2 rows present, NumLin is 3, the new row is added with LIN 3 and
            ' then filled through index 2.
            NumLin = dtDetalle.Rows.Count + 1

            Fila = dtDetalle.NewRow()
            Fila("LIN") = NumLin
            dtDetalle.Rows.Add(Fila)
            dtDetalle.Rows(NumLin - 1).Item("CODHUEVO") = TextBox1.Tag
            dtDetalle.Rows(NumLin - 1).Item("NUMHUEVO") = TextBox1.Text
            dtDetalle.Rows(NumLin - 1).Item("DESCHUEVO") = Label2.Text
            dtDetalle.Rows(NumLin - 1).Item("CODPOLLITOBB") = TextBox2.Tag
            dtDetalle.Rows(NumLin - 1).Item("NUMPOLLITO") = TextBox2.Text
            dtDetalle.Rows(NumLin - 1).Item("DESCPOLLITO") = Label4.Text
            dtDetalle.Rows(NumLin - 1).Item("CODDESCARTE") = TextBox3.Tag
            dtDetalle.Rows(NumLin - 1).Item("NUMDESCARTE") = TextBox3.Text
            dtDetalle.Rows(NumLin - 1).Item("DESCDESCARTE") = Label6.Text
            dtDetalle.Rows(NumLin - 1).Item("CODHUEVODESCARTE") = TextBox4.Tag
            dtDetalle.Rows(NumLin - 1).Item("NUMHUEVODESCARTE") = TextBox4.Text
            dtDetalle.Rows(NumLin - 1).Item("DESCHUEVODESCARTE") = Label9.Text

        End If
    End Sub
    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle
        ' Must match dtDetalle's table name for the DataGrid to apply this style.
        ts1.MappingName = "dtDetalle"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        ' Only the columns listed in this style are shown, so the CODxxx code columns stay hidden
        ' while still being saved with the table.
        Dim cs1 As New DataGridTextBoxColumn
        cs1.MappingName = "LIN"
        cs1.HeaderText = "Nº"
        cs1.Width = 50
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "NUMHUEVO"
        cs1.HeaderText = "-Código"
        cs1.Width = 70
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "DESCHUEVO"
        cs1.HeaderText = "Huevo para Encubación"
        cs1.Width = 180
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "NUMPOLLITO"
        cs1.HeaderText = "-Código"
        cs1.Width = 70
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "DESCPOLLITO"
        cs1.HeaderText = "Pollito Nacido"
        cs1.Width = 180
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "NUMDESCARTE"
        cs1.HeaderText = "-Código"
        cs1.Width = 70
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "DESCDESCARTE"
        cs1.HeaderText = "Descarte"
        cs1.Width = 180
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "NUMHUEVODESCARTE"
        cs1.HeaderText = "-Código"
        cs1.Width = 70
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "DESCHUEVODESCARTE"
        cs1.HeaderText = "Descarte (Huevo Roto)"
        cs1.Width = 180
        ts1.GridColumnStyles.Add(cs1)

        ts1.SelectionBackColor = System.Drawing.Color.SteelBlue

        ' The grid is read-only; rows change only through the entry boxes and MakeDataSet.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' Marker sequence from cmdNuevo_Click: "linea" is replaced before agregarDetalle runs, so
        ' the second test below is also true in the same call and the boxes are cleared right
        ' after the row is added.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox1.Focus()
        End If
        ' When focus comes back later with the marker still set, only the clearing runs and no row
        ' is added.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox1.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox1.Focus()
        End If
    End Sub
    Private Sub txtFocus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged

    End Sub
    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox1.Focus()
    End Sub
    Public Sub agregarDetalle()
        ' TextBox1 to TextBox3 must hold a product; TextBox4 is not checked, so a row may be added
        ' without a discarded egg.
        If TextBox1.Text.Length = 0 Then
            Mensaje("Ingrese un Producto") : TextBox1.Focus() : Exit Sub
        End If
        If TextBox2.Text.Length = 0 Then
            Mensaje("Ingrese un Producto") : TextBox2.Focus() : Exit Sub
        End If
        If TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese un Producto") : TextBox3.Focus() : Exit Sub
        End If
        ' A row counts as a duplicate when both its egg code and its chick code match TextBox1.Tag
        ' and TextBox2.Tag. With rows (5,7) and (5,9), adding (5,7) is rejected, while (5,8) is
        ' accepted.
        Dim cant As Long = dtDetalle.Rows.Count()
        For i As Long = 1 To cant
            ' When editing, the row being edited (i = Linea) is left out of the comparison, so
            ' saving it with unchanged codes is not reported as a duplicate.
            If estadoDetalle = 2 And i <> Linea Then
                'codigo repetido
                If dtDetalle.Rows(i - 1).Item("CODHUEVO") = TextBox1.Tag And dtDetalle.Rows(i - 1).Item("CODPOLLITOBB") = TextBox2.Tag Then
                    Mensaje("Ya existe este codigo en el detalle") : TextBox1.Focus() : Exit Sub
                End If
            Else
                'Recorremos en detalle y evaluamos si un codigo ya existe en la fila que estamos agregando, si alguien lo tiene entonces
                'mensaje y llevamos el foco al txtcodigo
                If estadoDetalle = 0 Then
                    If dtDetalle.Rows(i - 1).Item("CODHUEVO") = TextBox1.Tag And dtDetalle.Rows(i - 1).Item("CODPOLLITOBB") = TextBox2.Tag Then
                        Mensaje("Ya existe este codigo en el detalle") : TextBox1.Focus() : Exit Sub
                    End If
                End If
            End If
        Next
        ' The style is rebuilt after every add so the grid keeps the hidden code columns and the
        ' headers once it is rebound.
        MakeDataSet()
        MakeDataStyle()
        LimpiarDetalle()

        If dtDetalle.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = dtDetalle
            Dim yy As Integer = dtDetalle.Rows.Count - 1
            Dim tt As New DataGridCell(yy, 0)
            dgDetalle.CurrentCell = tt
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            ' Column 0 is LIN, so clicking the third row sets Linea to 3. A click outside the rows
            ' gives Row -1, the indexer throws, and the empty Catch ignores the click.
            Linea = dgDetalle(myHitInfo.Row, 0)
            dgDetalle.Select(myHitInfo.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub CargarLinea()
        ' Copies the picked row back into the boxes, using Linea - 1 as the row index, which
        ' depends on LIN matching the row position.
        TextBox1.Text = dtDetalle.Rows(Linea - 1).Item("NUMHUEVO")
        TextBox1.Tag = dtDetalle.Rows(Linea - 1).Item("CODHUEVO")
        Label2.Text = dtDetalle.Rows(Linea - 1).Item("DESCHUEVO")
        TextBox2.Text = dtDetalle.Rows(Linea - 1).Item("NUMPOLLITO")
        TextBox2.Tag = dtDetalle.Rows(Linea - 1).Item("CODPOLLITOBB")
        Label4.Text = dtDetalle.Rows(Linea - 1).Item("DESCPOLLITO")
        TextBox3.Text = dtDetalle.Rows(Linea - 1).Item("NUMDESCARTE")
        TextBox3.Tag = dtDetalle.Rows(Linea - 1).Item("CODDESCARTE")
        Label6.Text = dtDetalle.Rows(Linea - 1).Item("DESCDESCARTE")
        TextBox4.Text = dtDetalle.Rows(Linea - 1).Item("NUMHUEVODESCARTE")
        TextBox4.Tag = dtDetalle.Rows(Linea - 1).Item("CODHUEVODESCARTE")
        Label9.Text = dtDetalle.Rows(Linea - 1).Item("DESCHUEVODESCARTE")
        TextBox1.Focus()

        ' Switches to edit mode, so the next agregarDetalle overwrites this row instead of
        ' appending one.
        estadoDetalle = 2
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            ' Enter from the last box moves focus to cmdNuevo, so pressing it again adds the row.
            If Tecla = Keys.Enter Then
                Me.cmdNuevo.Focus()
            End If
            If Tecla = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0L, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Same check as the other boxes, with Label9 as the description label for TextBox4.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label9, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub
End Class
End Namespace
