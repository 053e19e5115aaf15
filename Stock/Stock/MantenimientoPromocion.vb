' Windows Forms screen that keeps dated promotion entries for each product and branch through the
' SentMantenimientoPromocion data-access object. A list of product codes is loaded into dtCodigo
' and paged with the navigation buttons. Each move copies the current product's barcode and
' description into TextBox1 and Label2, and reloads the grid of branch and date rows for that
' product. Clicking a grid row fills the branch and date fields; saving updates a matching entry
' or inserts a new one, and a generation step copies entries fetched for one date range into
' another. Window state and gradient colours are read from ElriVo.xml on load and written back on
' close; texto must run before any reload because it creates the DataTables that later calls
' clear.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Drawing.SystemIcons
Imports System.Drawing.Drawing2D

Imports Stock.Funcion
Imports Stock.Reportes

Imports System.Windows

Imports SentMantenimientoPromocion

Namespace Stock
Partial Public Class MantenimientoPromocion
    ''' <summary>
    ''' Data-access object through which this form loads product lists, descriptions and grid rows,
    ''' and inserts, updates and deletes entries.
    ''' </summary>
    Dim SentMantenimientoPromocion As New SentMantenimientoPromocion.sentMantenimientoPromocion
    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo from the database. It starts True so the
    ''' first load happens, and Eliminar and Cancelar set it back to True to force a fresh list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml by _Closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' dtCodigo is the product list the navigation buttons move through, dtDescripcion holds the
    ''' current product's barcode and description, and dtGeneracion holds the rows GenerarPromocion
    ''' copies. texto creates all three before any query result replaces them.
    ''' </summary>
    Dim dtCodigo, dtDescripcion, dtGeneracion As DataTable
    Dim condicion_guardar As Boolean
    ''' <summary>
    ''' Rows shown in dGPrecio. DGStyle maps its columns to a table named RESULTADO, so the style
    ''' only takes effect when the bound table carries that name.
    ''' </summary>
    Dim dt As DataTable

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Evento del Formulario"

    '------------------------------------------------------------------------------------------

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
      BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Refresh repaints through OnPaintBackground, so the gradient shows the new colours at
        ' once.
        Me.Refresh()
        ' Color.Name gives a known colour's name or, for a custom colour, its ARGB hex text;
        ' Configuraciones turns that text back into a Color with AColor.
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' in place of the plain back colour; the base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        'this code fills the formBackColor With a transparent gradientBrush
        Dim gradientBrush As Brush
        ' LinearGradientBrush throws for an empty rectangle, for example when the form is
        ' minimized and its client area is 0 by 0; the Catch absorbs that, and nothing is painted
        ' for that pass.
        Try
            gradientBrush = New LinearGradientBrush(Me.ClientRectangle, _
              TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' gradientBrush is still Nothing when its constructor threw, so the check keeps
            ' Dispose from running on a missing brush while still releasing the GDI+ brush after a
            ' failed fill.
            If Not gradientBrush Is Nothing Then gradientBrush.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' A resize rebuilds the grid style and repaints so the gradient stretches over the new client
    ''' size. Failures in DGStyle are ignored so they do not stop the repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception
        End Try

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Three keys under
    ''' configuration/Usuario apply to this form: its Name ("1" means maximized, anything else means
    ''' normal), Name &amp; "Color1" and Name &amp; "Color2". Keys that are missing leave the
    ''' designer values in place.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up next to the running assembly, not in the current working
        ' directory.
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyLoc As String = assem.Location
        Dim ruta As String = assemblyLoc
        ruta = Path.GetDirectoryName(assemblyLoc)

        'Estamos obteniendo la ruta, solo la carpeta, en donde esta el Exe que lo ejecuta
        Dim fichero As New FileInfo(ruta & "\" & "ElriVo.xml")

        'Hay que indicar donde se debe buscar el archivo
        Dim docu As New XmlDocument
        ' XmlDocument.Load throws when the file is missing or malformed, and nothing in this
        ' method catches it.
        docu.Load(fichero.FullName)

        Dim raiz As XmlNode
        ' Only child elements named add are considered; the Name test skips comments and any other
        ' elements under Usuario.
        For Each raiz In docu("configuration")("Usuario")
            If raiz.Name = "add" Then
                ' For a form whose Name is F, the keys read are F, FColor1 and FColor2; each add
                ' element is tested against all three, and a later match for the same key
                ' overrides an earlier one.
                If raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If raiz.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' AColor turns the stored text back into a Color for the gradient.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(raiz.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(raiz.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the window state and colours back to ElriVo.xml. Only "add" entries that already
    ''' exist with the matching key are changed; no new entry is ever added. The colour values are
    ''' the names captured in ColorChanged.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Same file location and node walk as Configuraciones, so both read and write the same
        ' entries.
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyLoc As String = assem.Location
        Dim ruta As String = assemblyLoc
        ruta = Path.GetDirectoryName(assemblyLoc)
        'Estamos obteniendo la ruta, solo la carpeta, en donde esta el Exe que lo ejecuta
        Dim fichero As New FileInfo(ruta & "\" & "ElriVo.xml")

        'Hay que indicar donde se debe buscar el archivo
        Dim docu As New XmlDocument
        docu.Load(fichero.FullName)

        Dim raiz As XmlNode
        For Each raiz In docu("configuration")("Usuario")
            If raiz.Name = "add" Then
                If raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Maximized is stored as "1" and any other state as "0". A minimized form is
                    ' therefore saved as "0" and reopened as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        raiz.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        raiz.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Writes the name captured by the last ColorChanged event.
                    raiz.Attributes.GetNamedItem("value").Value = color1
                End If

                If raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    raiz.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next

        ' Saves over the same file; a write failure raises out of the Closing handler.
        docu.Save(fichero.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in texto; key code 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Turns on delete, search and the four navigation buttons. DeshabilitarBotones is its exact
    ''' reverse and is used while a new product is being entered.
    ''' </summary>
    Public Sub HabilitarBotones()

        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True

        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

    End Sub
    Public Sub DeshabilitarBotones()

        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False

        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

    End Sub
    ''' <summary>
    ''' Lazy reload of the product list, called at the start of every navigation so a deletion or
    ''' cancel is reflected before the position moves.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ' Rows.Clear needs dtCodigo to exist, which is why _Load runs texto before this
            ' method.
            dtCodigo.Rows.Clear()
            dtCodigo = SentMantenimientoPromocion.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Clears the product, branch and all four date fields and unbinds the grid; the DataTables
    ''' themselves are left as they are.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Fecha3.Text = ""
        Fecha4.Text = ""
        dGPrecio.DataSource = Nothing
    End Sub


    ''' <summary>
    ''' Creates the four DataTables, sets captions and tooltips, and attaches the Escape handler.
    ''' </summary>
    Public Sub texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")
        dtGeneracion = New DataTable("GENERACION")

        Label1.Text = "Producto*"
        Label6.Text = "Sucursal*"

        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"

        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Precios"

        ' AddHandler adds another handler on every call, so texto is called once, from _Load.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: texto creates the tables, Configuraciones applies saved size and colours, and
    ''' VerificarDatos then loads the product list and shows the first product.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    ''' <summary>
    ''' Each navigation handler also unlocks the branch field, which a grid click leaves ReadOnly.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Prepares entry of a new product by locking navigation and deletion and clearing the fields.
    ''' Cancelar or a successful save turns the buttons back on, and any exception is reported with
    ''' a generic message.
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

    ''' <summary>
    ''' Deletes every entry for the product whose code is in TextBox1.Tag, after a Yes from the
    ''' confirmation dialog. Nothing happens when the barcode field is blank.
    ''' </summary>
    Public Sub Eliminar()
        If Len(TextBox1.Text.Trim) = 0 Then Exit Sub


        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Esta seguro de eliminar Lista de Precios del Producto " & Label2.Text & "?"
        frm.ShowDialog()

        ' Only Yes proceeds; any other result just disposes the dialog.
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then


            'Elimino los detalles

            If SentMantenimientoPromocion.EliminarTodo(CLng(Val(TextBox1.Tag)), EmpCodigo) Then
                Limpiar()
                ' Forcing CargarDatos and calling VerificarDatos reloads the product list so the
                ' deleted product drops out, and rebinds the fields to the current row.
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registros Eliminados")
                CargarGrilla()
                HabilitarBotonesDet()
            Else
                Mensaje("Registro no fue Eliminado")
            End If

        End If
        ' The dialog is disposed on both the confirmed and the declined path.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Leaves new-entry mode: the product field becomes editable, buttons come back, and the list
    ''' is reloaded from the database.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Each navigation method moves the CurrencyManager of dtCodigo and then copies that row into
    ''' the fields with AsignarDataBinds.
    ''' </summary>
    Public Sub Primero()

        VerificarDatos()
        ' Position is the row index in dtCodigo; 0 is the first product.
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()

        VerificarDatos()
        ' CurrencyManager clamps Position to 0 through Count - 1, so pressing Anterior on the
        ' first row leaves it at 0, and Siguiente on the last row likewise stays put.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub
    Public Sub Siguiente()

        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()

        VerificarDatos()
        ' With five products Count is 5 and the position becomes 4.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the product lookup; Buscar_Tabla leaves the chosen key in Campo_clave_tablas, and 0
    ''' means nothing was picked. The dtCodigo position is not moved, so later navigation continues
    ''' from the previous row.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
        If Campo_clave_tablas = 0 Then Exit Sub
        TextBox1.Tag = Campo_clave_tablas
        AsignarDataBindsBuscar(Campo_clave_tablas)
    End Sub
    ''' <summary>
    ''' Copies the current dtCodigo row into the controls. Each Binding pushes its value when added;
    ''' clearing the bindings afterwards leaves the values in place but stops the controls from
    ''' following or writing back to the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        ' Tag now holds the CODPRODUCTO of the current row, and the next query reads it from
        ' there.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODPRODUCTO"))

        dtDescripcion.Rows.Clear()
        ' Fetches barcode and description for that code; Val turns the Tag text into a number,
        ' e.g. "125" becomes 125.
        dtDescripcion = SentMantenimientoPromocion.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)), EmpCodigo)

        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPRODUCTO"))

        ' Bindings are dropped right after the values arrive, so the fields can be edited freely
        ' without touching dtDescripcion.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetPrecio()

    End Sub
    ''' <summary>
    ''' Same one-shot binding as AsignarDataBinds, but keyed by the lookup result instead of the
    ''' dtCodigo position, and Tag is also refreshed from the description table.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        dtDescripcion.Rows.Clear()
        ' The key arrives as a String converted from Campo_clave_tablas.
        dtDescripcion = SentMantenimientoPromocion.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)

        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        ' Loads the grid for the product found, clears the branch and date fields, and unlocks the
        ' branch field.
        CargarGrilla()
        LimpiarDetPrecio()

        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' Filters typing in the barcode field: Enter moves on to the branch field, and * opens the
    ''' product lookup when the field is editable.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        ' Any character not in StringCadena becomes 0 and is swallowed below, so Enter (13) and *
        ' (42) only act when StringCadena contains them.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then Keyascii = 0
        If Keyascii = 13 Then TextBox5.Focus()
        ' The lookup fills Tag with the key, Text with the barcode and Label2 with the
        ' description; a 0 key leaves all three unchanged.
        If Keyascii = 42 And Not TextBox1.ReadOnly Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If
        ' Swallows characters that failed the StringCadena filter so they never reach the text
        ' box.
        If Keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same filter and lookup as TextBox1_KeyPress, but against SUCURSAL, with Enter moving on to
    ''' Fecha1.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then Keyascii = 0
        If Keyascii = 13 Then Fecha1.Focus()
        If Keyascii = 42 And Not TextBox5.ReadOnly Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Arrow keys cycle focus through TextBox1, TextBox5, Fecha1 and Fecha2 and back; Fecha3 and
    ''' Fecha4 have their own pair that leads back into that cycle.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Fecha2.Focus()
            Case e.KeyCode.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                TextBox1.Focus()
            Case e.KeyCode.Down
                Fecha1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The text returned by the shared validation routine for the product code is shown through
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Always reloads dt for the product in TextBox1.Tag, with CANDECIMALESIMPORTE passed along,
    ''' but only touches the grid when it is visible and a barcode is present.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = SentMantenimientoPromocion.CargarPrecio(CLng(Val(TextBox1.Tag)), CANDECIMALESIMPORTE, EmpCodigo)
        ' When the grid is hidden, dt is refreshed but the grid keeps its previous contents.
        If Me.dGPrecio.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                Me.dGPrecio.DataSource = dt

                ' Selects the last row, e.g. with three rows the current cell becomes row 2,
                ' column 0.
                Dim Fila As Integer = dt.Rows.Count - 1
                Dim currentCell As New DataGridCell(Fila, 0)
                dGPrecio.CurrentCell = currentCell
            Else
                ' An empty result clears the style and the binding so no stale rows remain on
                ' screen.
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only shows the grid; nothing here hides it again.
    ''' </summary>
    Public Sub Grilla()
        If Me.dGPrecio.Visible = True Then
        Else
            Me.dGPrecio.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid style with four columns in this order: branch number, branch description,
    ''' start date and end date. dGPrecio_MouseUp reads cells 0, 2 and 3 by position, so reordering
    ''' the columns changes what it copies.
    ''' </summary>
    Private Sub DGStyle()
        Dim DGTablaEstilo As New DataGridTableStyle
        ' The style applies only to a bound table whose TableName is RESULTADO.
        DGTablaEstilo.MappingName = "RESULTADO"
        DGTablaEstilo.AlternatingBackColor = Drawing.Color.LightGray

        Dim DGColumnaTexto As New DataGridTextBoxColumn
        DGColumnaTexto.MappingName = "NUMSUCURSAL"
        DGColumnaTexto.HeaderText = "Sucursal"
        DGColumnaTexto.Width = 80
        DGTablaEstilo.GridColumnStyles.Add(DGColumnaTexto)
        DGColumnaTexto = New DataGridTextBoxColumn
        DGColumnaTexto.MappingName = "DESSUCURSAL"
        DGColumnaTexto.HeaderText = "Desc.Sucursal"
        DGColumnaTexto.Width = 80
        DGTablaEstilo.GridColumnStyles.Add(DGColumnaTexto)
        DGColumnaTexto = New DataGridTextBoxColumn
        DGColumnaTexto.MappingName = "FECHADESDE"
        DGColumnaTexto.HeaderText = "FECHA DESDE"
        DGColumnaTexto.Width = 120
        DGTablaEstilo.GridColumnStyles.Add(DGColumnaTexto)
        DGColumnaTexto = New DataGridTextBoxColumn
        DGColumnaTexto.MappingName = "FECHAHASTA"
        DGColumnaTexto.HeaderText = "FECHA HASTA"
        DGColumnaTexto.Width = 120
        DGTablaEstilo.GridColumnStyles.Add(DGColumnaTexto)
        DGTablaEstilo.SelectionBackColor = Drawing.Color.PaleGreen

        ' Clearing first is required because adding a second style with the same MappingName
        ' raises an exception.
        Me.dGPrecio.TableStyles.Clear()
        Me.dGPrecio.TableStyles.Add(DGTablaEstilo)
        Me.dGPrecio.ReadOnly = True


        dGPrecio.CaptionText = "Precios"

    End Sub
    ''' <summary>
    ''' Loads the clicked grid row into the detail fields so it can be saved with new dates or
    ''' deleted.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try

            Dim g As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            ' HitTest turns the click point into a row index; a click outside any row gives -1,
            ' the cell read then throws, and the Catch leaves the fields as they were.
            hti = g.HitTest(New Point(e.X, e.Y))
            TextBox5.Text = dGPrecio.Item(hti.Row, 0)
            Fecha1.Text = dGPrecio.Item(hti.Row, 2)
            Fecha2.Text = dGPrecio.Item(hti.Row, 3)

            ' The grid holds the branch number, so the branch key and description are looked up
            ' from that number for later saves and deletes.
            TextBox5.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)

            ' Highlights the whole clicked row.
            dGPrecio.Select(hti.Row)

            cmdSiguiente.Enabled = True

            ' The branch of a selected row is locked; HabilitarBotonesDet and NuevoPrecio unlock
            ' it.
            TextBox5.ReadOnly = True
            TextBox5.Focus()

        Catch ex As Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Saves the detail fields for the current product. Both dates are required; a match on
    ''' product, branch and both dates goes to Modificar, anything else to Insertar.
    ''' </summary>
    Public Sub GrabarPrecio()
        If Fecha1.Text.Trim = "" Then
            Mensaje("Ingrese una fecha")
            Fecha1.Focus()
            Exit Sub
        End If
        If Fecha2.Text.Trim = "" Then
            Mensaje("Ingrese una fecha")
            Fecha2.Focus()
            Exit Sub
        End If

        ' Both branches pass the same product, branch and dates, so this check alone decides
        ' between update and insert.
        If SentMantenimientoPromocion.ExisteDetallePrecio(Val(TextBox1.Tag), CLng(Val(TextBox5.Tag)), EmpCodigo, Fecha1.Text, Fecha2.Text) Then
            If SentMantenimientoPromocion.Modificar(CLng(Val(TextBox1.Tag)), Val(TextBox5.Tag), Fecha1.Text, Fecha2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Se ha modificado correctamente el Precio")
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
                HabilitarBotonesDet()
            Else
                Mensaje("El Precio no se modifico")
            End If
        Else
            ' After a successful insert the grid is reloaded and the detail fields are cleared for
            ' the next entry.
            If SentMantenimientoPromocion.Insertar(CLng(Val(TextBox1.Tag)), Val(TextBox5.Tag), Fecha1.Text, Fecha2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Se ha guardado correctamente el Precio")
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("El Precio no se ha guardado")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clears only the branch and the first date pair; Fecha3 and Fecha4 keep their values.
    ''' </summary>
    Public Sub LimpiarDetPrecio()
        TextBox5.Text = ""
        Label13.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
    End Sub


    ''' <summary>
    ''' Does nothing without a barcode; otherwise unlocks the branch field, clears the detail and
    ''' puts focus there.
    ''' </summary>
    Public Sub NuevoPrecio()
        If TextBox1.Text = "" Then Exit Sub
        TextBox5.ReadOnly = False
        LimpiarDetPrecio()
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the entry identified by product, branch and both dates. The confirmation comes first
    ''' and the barcode check second, and both exits dispose the dialog.
    ''' </summary>
    Public Sub EliminarPrecio()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar esta promocion ?"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' Without a barcode there is no product to delete from.
            If TextBox1.Text = "" Then
                Mensaje("No ha seleccionado una producto")
                frm.Dispose()
                Exit Sub
            End If

            ' The row is identified by the values currently in the detail fields, usually filled
            ' by a grid click.
            If SentMantenimientoPromocion.Eliminar(CLng(Val(TextBox1.Tag)), Val(TextBox5.Tag), Fecha1.Text, Fecha2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("El Precio se ha eliminado")
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("El Precio no se ha eliminado")
            End If


        End If
        frm.Dispose()
    End Sub
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub
    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
    End Sub
    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub
    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub
    ''' <summary>
    ''' Only unlocks the branch field; the name aside, no button state changes here.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
    End Sub


    ''' <summary>
    ''' Up returns to the branch field and Down moves to Fecha2; Handled stops the date control from
    ''' also processing the arrow.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                TextBox5.Focus()
                e.Handled = True
            Case e.KeyCode.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps focus back to TextBox1, closing the arrow-key cycle.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Fecha1.Focus()
                e.Handled = True
            Case e.KeyCode.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2; * shows the date control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then Fecha2.Focus()
        If Keyascii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Enter in the last date of the pair saves at once through GrabarPrecio, so the usual flow is
    ''' branch, date, date, Enter.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        ' GrabarPrecio checks both dates first, so an empty Fecha1 moves focus back there instead
        ' of saving.
        If Keyascii = 13 Then GrabarPrecio()
        If Keyascii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GenerarPromocion()
    End Sub
    ''' <summary>
    ''' Copies entries into a new date range. The rows to copy are fetched with the Fecha1 to Fecha2
    ''' range, while Fecha3 and Fecha4 give the range of the new entries, and only those two are
    ''' required here.
    ''' </summary>
    Public Sub GenerarPromocion()
        If Fecha3.Text.Trim = "" Then
            Mensaje("Ingrese una fecha")
            Fecha3.Focus()
            Exit Sub
        End If
        If Fecha4.Text.Trim = "" Then
            Mensaje("Ingrese una fecha")
            Fecha4.Focus()
            Exit Sub
        End If
        Dim Fila As Integer
        dtGeneracion.Rows.Clear()
        ' Each returned row supplies a CODPRODUCTO and a CODSUCURSAL.
        dtGeneracion = SentMantenimientoPromocion.DsGeneracion(Fecha1.Text, Fecha2.Text, EmpCodigo)
        For Fila = 0 To dtGeneracion.Rows.Count - 1
            ' A product and branch that already has an entry for Fecha3 to Fecha4 is skipped, so
            ' running the generation twice adds nothing the second time.
            If Not SentMantenimientoPromocion.ExisteDetallePrecio(dtGeneracion.Rows(Fila).Item("CODPRODUCTO"), CLng(dtGeneracion.Rows(Fila).Item("CODSUCURSAL")), EmpCodigo, Fecha3.Text, Fecha4.Text) Then
                If SentMantenimientoPromocion.Insertar(CLng(dtGeneracion.Rows(Fila).Item("CODPRODUCTO")), dtGeneracion.Rows(Fila).Item("CODSUCURSAL"), Fecha3.Text, Fecha4.Text, UsuCodigo, EmpCodigo) Then
                    ' The message and grid reload run once per inserted row, e.g. ten new entries
                    ' give ten messages.
                    Mensaje("Se ha generado correctamente la Promoción")
                    CargarGrilla()
                    NuevoPrecio()
                    HabilitarBotones()
                Else
                    Mensaje("El Precio no se ha guardado")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fecha3 and Fecha4 have their own arrow-key pair: Up from Fecha3 goes to TextBox1, and Down
    ''' from Fecha4 goes to TextBox5.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                TextBox1.Focus()
                e.Handled = True
            Case e.KeyCode.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Fecha3.Focus()
                e.Handled = True
            Case e.KeyCode.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha4; * shows the control's Mensaje text.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then Fecha4.Focus()
        If Keyascii = 42 Then
            Mensaje(Fecha3.Mensaje)
        End If

    End Sub

    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        ' Enter moves focus to Button1, where a further Enter clicks it and runs GenerarPromocion.
        If Keyascii = 13 Then Button1.Focus()
        If Keyascii = 42 Then
            Mensaje(Fecha4.Mensaje)
        End If

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub
#End Region
End Class
End Namespace
