' Lets the user pick a product and change the expiry date and batch of its stock rows, one row at
' a time. On load, texto creates the working tables, then VerificarDatos fetches the product list
' once. AsignarDataBinds then copies the current product into the header fields and refills the
' grid through CargarGrilla. The navigation buttons move the binding position over dtCodigo and
' repeat that refill. Clicking a grid row copies its date and batch into Fecha1 and TextBox7,
' keeps the originals in their Tags and sets modificar to 1, which GrabarPrecio requires before it
' sends the change.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace Stock
''' <summary>
''' Expiry and batch maintenance screen. Each product record comes from dtCodigo and its
''' expiry/batch rows fill dGPrecio. A row is edited through Fecha1 and TextBox7, not in the grid.
''' Background colours are read from and written back to ElriVo.xml.
''' </summary>
Partial Public Class MantenimientoVcto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Supplies the product list, the product description, the expiry/batch rows and the Modificar
    ''' update used on this screen.
    ''' </summary>
    Dim SentMantenimientoVcto As New SentMantenimientoVcto.MantenimientoVcto

    ''' <summary>
    ''' When True, the next VerificarDatos call reloads dtCodigo from the database. It starts True
    ''' so the first load fetches the list, and Cancelar sets it back to force a fresh read.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim color1 As String
    Dim color2 As String
    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String
    Dim anterior_prioridad As String
    Dim actual_prioridad As String
    ''' <summary>
    ''' Product list that the navigation buttons walk through via BindingContext. It is created in
    ''' texto and must exist before VerificarDatos runs, because that method clears its rows first.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dt As DataTable
    Dim condicion_guardar As Boolean
    Dim estado_generacion As Integer
    Dim canDecimales As Integer
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String
    ''' <summary>
    ''' 0 means no grid row is picked; 1 means Fecha1 and TextBox7 hold a row taken from the grid by
    ''' dGPrecio_MouseUp. GrabarPrecio refuses to save at 0, and TextBox1_Validated behaves
    ''' differently depending on it.
    ''' </summary>
    Dim modificar As Integer = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        AsignarEventos(Me)
        'Add any initialization after the InitializeComponent() call.
        Limpiar()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Repaints with the new colours, then stores their names because _Closing writes color1 and
    ''' color2 back to the file. These two fields get values only in this handler.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area.
    ''' The empty Catch lets painting pass silently when the brush cannot be built, for example when
    ''' the client rectangle has zero width or height while minimized. The Finally disposes the
    ''' brush whichever way the Try ends.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br stays Nothing if the brush constructor throws, so this check avoids calling
            ' Dispose on Nothing.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid style and repaints so the gradient is redrawn for the new size. Errors
    ''' from DGStyle are ignored here.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads this form's colours from ElriVo.xml next to the executing assembly. Keys are the form
    ''' name plus Color1 or Color2 under configuration/Usuario. This runs from the constructor, so a
    ''' missing file or a missing Usuario element throws before the form exists.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As [Assembly] = [Assembly].GetExecutingAssembly
        Dim archivo As FileInfo
        Dim ruta As String
        ruta = asm.Location
        Dim str As String
        str = ruta
        str = Path.GetDirectoryName(ruta)
        ' The path is built from the folder of the running assembly, not the current directory, so
        ' the file is found wherever the program is started from.
        archivo = New FileInfo(str & "\ElriVo.xml")
        Dim xmldoc As New XmlDocument
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(archivo.FullName)
        ' Only child elements named add are examined. A key that matches neither this form's Name
        ' plus Color1 nor its Name plus Color2 is skipped, and that colour keeps its designer
        ' value.
        For Each node As XmlNode In xmldoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName turns a stored name, such as one written by _Closing, back
                    ' into a Color.
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current colour names into the matching add entries of ElriVo.xml and saves the
    ''' file, so Configuraciones reads them on the next open. Only existing keys are updated; if
    ''' there is no entry for this form, nothing is added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As [Assembly] = [Assembly].GetExecutingAssembly
        Dim archivo As FileInfo
        Dim ruta As String
        ruta = asm.Location
        Dim str As String
        str = ruta
        str = Path.GetDirectoryName(ruta)
        archivo = New FileInfo(str & "\ElriVo.xml")
        Dim xmldoc As New XmlDocument
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(archivo.FullName)
        For Each node As XmlNode In xmldoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' Save rewrites the whole file at the same path it was loaded from.
        xmldoc.Save(archivo.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form on Escape. It is attached to the form's KeyPress in texto rather than
    ''' through Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyas As Short = Asc(e.KeyChar)
        If keyas = System.Windows.Forms.Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Enables the delete, search and four navigation buttons. DeshabilitarBotones is its exact
    ''' reverse and is used by Nuevo.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdEliminar.Enabled = True
        Me.cmdbuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        Me.cmdEliminar.Enabled = False
        Me.cmdbuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads the product list only when CargarDatos is set, then clears the flag, so the navigation
    ''' methods can call it on every click without re-querying. After a reload, AsignarDataBinds
    ''' shows the first product, because a new table gets a fresh binding position of 0.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ' Clearing the rows before the variable is replaced needs dtCodigo already created by
            ' texto; called before that, this line would fail on Nothing.
            dtCodigo.Rows.Clear()
            dtCodigo = SentMantenimientoVcto.DsRecorrerCodigo(EmpCodigo, SucCodigo) ' Devuelve los Productos
            AsignarDataBinds() 'Asigno los Datos al Formulario
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Resets the header and detail fields, drops any pending row edit by setting modificar to 0,
    ''' and detaches the grid from its data and style. It runs from the constructor before texto, so
    ''' it must not touch dtCodigo, dtDescripcion or dt, which do not exist yet.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = "" 'caja texto
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""

        Label2.Text = "" 'Producto 
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        modificar = 0

        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()
    End Sub
    ''' <summary>
    ''' Creates the three working tables and sets captions, tooltips and fonts. It runs from _Load,
    ''' so everything that clears or reads these tables depends on Load having run first.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")


        Label1.Text = "Producto*"
        Label6.Text = "Sucursal*"
        Label7.Text = "Fecha Vcto"
        Label14.Text = "Moneda*"
        Label12.Text = "Lote"
        Label10.Text = "Precio Venta"
        Label19.Text = "Precio Venta Caja"

        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(Me.cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Precios"


        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler KeyPress, AddressOf Salir
    End Sub


    ''' <summary>
    ''' Order matters here: texto must create the tables before VerificarDatos clears and refills
    ''' dtCodigo.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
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

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        'habilito y deshabilito
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        'habilito y deshabilito
        Me.HabilitarBotonesDet()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        'habilito y deshabilito
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        'habilito y deshabilito
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Disables delete, search and navigation, then clears the form. Any error is reported through
    ''' Mensaje and the method simply returns.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!", Nothing)
            Exit Sub

        Finally
        End Try

    End Sub

    Public Sub Eliminar()

    End Sub
    ''' <summary>
    ''' Sets CargarDatos before calling VerificarDatos, so the product list is read again from the
    ''' database. TextBox1 becomes editable again.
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
    ''' The navigation methods share one pattern: make sure the list is loaded, move the
    ''' CurrencyManager for dtCodigo, then let AsignarDataBinds copy that row into the form and
    ''' reload the grid. CurrencyManager keeps Position between 0 and Count - 1, so Anterior on the
    ''' first row and Siguiente on the last leave the position where it was.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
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
        ' With 5 products Count is 5, so Position becomes 4, the last row.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' After a product is picked, loads it by key, then fills in branch and currency. These
    ''' assignments must come after AsignarDataBindsBuscar, because its call to LimpiarDetPrecio
    ''' empties TextBox5, TextBox9, Label13 and Label4.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
        ' A key of 0 is treated as nothing chosen, and the form is left unchanged.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            TextBox5.Tag = SucCodigo
            TextBox5.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

            ' TextBox9 shows the currency number MONEDA1, while its Tag holds the matching
            ' CODMONEDA, which DecimalMoneda later uses for its lookup.
            TextBox9.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
            TextBox9.Text = MONEDA1
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)

            TextBox5.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Copies the current dtCodigo row into the header. The Tag binding picks up CODPRODUCTO at the
    ''' current position, and that key fetches dtDescripcion for the barcode and description. Each
    ''' binding is added only to push its value into the control and is cleared right after, so the
    ''' controls keep the values but no longer follow either table. The method then refills the grid
    ''' and clears the detail fields.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODPRODUCTO"))

        ' dtDescripcion must already exist from texto, because its rows are cleared before it is
        ' replaced.
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoVcto.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo) ' Devuelve la descripcion  
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()

    End Sub
    ''' <summary>
    ''' Does the same one-shot copy as AsignarDataBinds, but driven by a given product key instead
    ''' of the dtCodigo position, so the navigation position does not move. The key arrives as a
    ''' string and goes through CLng, so a non-numeric value throws.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoVcto.DsRecorrerDescripcion(CLng(parametro_busqueda), EmpCodigo) ' Devuelve la descripcion  
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Each KeyPress handler filters keys the same way: a character not found in StringCadena
    ''' becomes 0 and is swallowed, so Enter (13) and * (42) only act if StringCadena contains them.
    ''' Enter moves focus to the next field. * runs the lookup for that field when it is editable
    ''' and, for a nonzero key, copies Campo_clave_tablas, Campo_numero_tablas and
    ''' Campo_descripcion_tablas into Tag, Text and the matching label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyas As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyas)) = 0 Then
            keyas = 0
        End If

        If keyas = 13 Then
            TextBox6.Focus()
        End If
        If (keyas = 42) And TextBox1.ReadOnly = False Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' When the lookup runs, the * is marked handled so it is not typed into the box.
            e.Handled = True
        End If
        If keyas = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyas As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyas)) = 0 Then
            keyas = 0
        End If
        If keyas = 13 Then
            TextBox6.Focus()
        End If
        If (keyas = 42) And TextBox5.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyas = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyas As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyas)) = 0 Then
            keyas = 0
        End If
        If keyas = 13 Then
            TextBox9.Focus()
        End If
        If (keyas = 42) And TextBox6.ReadOnly = False Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Listas de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyas = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filtering, but Enter is checked only for accepted characters; Enter moves on
    ''' to TextBox7.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyas As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyas)) = 0 Then
            keyas = 0
        Else
            If keyas = 13 Then
                TextBox7.Focus()
            End If
        End If
        If keyas = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' In TextBox7, Enter saves through GrabarPrecio, so typing the batch and pressing Enter
    ''' commits the edit.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyas As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyas)) = 0 Then
            keyas = 0
        End If
        If keyas = 13 Then
            GrabarPrecio()
        End If
        If keyas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyas As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyas)) = 0 Then
            keyas = 0
        End If
        If keyas = 13 Then
            TextBox7.Focus()
        End If

        ' HabilitarBotonesDet and NuevoPrecio keep TextBox9 read-only, so this lookup runs only
        ' when something else has made it editable.
        If (keyas = 42) And TextBox9.ReadOnly = False Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyas As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyas)) = 0 Then
            keyas = 0
        Else
            If keyas = 13 Then
                TxtMoneda4.Focus()
            End If

        End If
        If keyas = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in TxtMoneda4 also calls GrabarPrecio.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyas As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyas)) = 0 Then
            keyas = 0
        Else
            If keyas = 13 Then
                GrabarPrecio()
            End If
        End If
        If keyas = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The KeyDown handlers move focus between the input fields with the arrow keys. They work
    ''' apart from the KeyPress filter, since arrow keys raise no KeyPress.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()

        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdbuscar.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()

        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub


    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' With no grid row picked, the typed code goes to validacion_codigo_tabla_dependiente and its
    ''' result is shown through Mensaje. The product is then reloaded by its Tag and the branch is
    ''' reset to SucCodigo, after AsignarDataBindsBuscar because that call clears the branch fields.
    ''' While a row is picked, the text is instead reset to the barcode of the product in Tag, so
    ''' the product cannot change under a pending edit.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If modificar = 0 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), Nothing)
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
            TextBox5.Tag = SucCodigo
            TextBox5.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            TextBox6.Focus()
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox1.Tag), EmpCodigo)
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, TextBox5, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
    End Sub
    ''' <summary>
    ''' After the currency is checked, DecimalMoneda passes the decimal count for that currency to
    ''' TxtMoneda1.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, TextBox9, Label4, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Fetches the expiry/batch rows for the product in TextBox1.Tag at branch SucCodigo. They are
    ''' bound only when the grid is visible and a barcode is shown. An empty result clears the grid,
    ''' while a hidden grid or an empty TextBox1 leaves it as it was. dt is refreshed in every case,
    ''' and focus returns to cmdbuscar.
    ''' </summary>
    Private Sub CargarGrilla()

        dt = SentMantenimientoVcto.CargarPrecio(Val(TextBox1.Tag), SucCodigo)

        If dGPrecio.Visible = True And Not TextBox1.Text = "" Then
            If dt.Rows.Count <> 0 Then
                ' The layout from DGStyle applies only when the returned table's TableName matches
                ' its MappingName.
                DGStyle()
                dGPrecio.DataSource = dt
                Dim cell As New DataGridCell()
                ' The last row becomes the current cell: with 3 rows, col is 2 and the cell is row
                ' 2, column 0; col holds a row index here.
                Dim col As Integer = dt.Rows.Count - 1
                cell = New DataGridCell(col, 0)
                dGPrecio.CurrentCell = cell
            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        End If
        cmdbuscar.Focus()
    End Sub
    ''' <summary>
    ''' Only makes the grid visible. It loads no data, so rows appear on the next CargarGrilla call.
    ''' </summary>
    Public Sub Grilla()
        If dGPrecio.Visible = True Then
            Exit Sub
        End If
        dGPrecio.Visible = True
    End Sub

    ''' <summary>
    ''' Builds a read-only layout of five columns. Their order fixes the indexes that
    ''' dGPrecio_MouseUp reads, 3 for FECHAVCTO and 4 for LOTE, so reordering or inserting columns
    ''' here changes what a click copies.
    ''' </summary>
    Private Sub DGStyle()
        Dim dgTable As New DataGridTableStyle
        Dim dgCol As DataGridTextBoxColumn

        dgTable.MappingName = "RESULTADO"
        dgTable.AlternatingBackColor = Color.LightGray

        dgCol = New DataGridTextBoxColumn
        dgCol.MappingName = "CODIGOBARRA"
        dgCol.HeaderText = "Codigo de Barra"
        dgCol.Width = 150
        dgTable.GridColumnStyles.Add(dgCol)
        dgCol = New DataGridTextBoxColumn
        dgCol.MappingName = "DESPRODUCTO"
        dgCol.HeaderText = "Producto"
        dgCol.Width = 250
        dgTable.GridColumnStyles.Add(dgCol)
        dgCol = New DataGridTextBoxColumn
        dgCol.MappingName = "CANTIDAD"
        dgCol.HeaderText = "Cantidad"
        dgCol.Width = 100
        dgTable.GridColumnStyles.Add(dgCol)
        dgCol = New DataGridTextBoxColumn
        dgCol.MappingName = "FECHAVCTO"
        dgCol.HeaderText = "Vencimiento"
        dgCol.Width = 100
        dgTable.GridColumnStyles.Add(dgCol)
        dgCol = New DataGridTextBoxColumn
        dgCol.MappingName = "LOTE"
        dgCol.HeaderText = "Lote"
        dgCol.Width = 100
        dgTable.GridColumnStyles.Add(dgCol)

        dgTable.SelectionBackColor = Color.PaleGreen
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(dgTable)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Vencimientos y Lotes"

    End Sub

    ''' <summary>
    ''' Turns a click on a grid row into a pending edit. modificar is reset first, so a click
    ''' outside any row (HitTest Row -1) cancels an earlier pick. For a row, the date and batch go
    ''' into both Text and Tag of Fecha1 and TextBox7: Text is edited, while Tag keeps the original
    ''' for GrabarPrecio. Errors are shown with MsgBox, and Fecha1 gets focus in every case,
    ''' including the early exit.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            modificar = 0    ''''''Modificacion''''''''''
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            If hti.Row = -1 Then
                Exit Sub
            Else

                Fecha1.Tag = dGPrecio(hti.Row, 3)
                Fecha1.Text = dGPrecio(hti.Row, 3)

                TextBox7.Tag = dGPrecio(hti.Row, 4)
                TextBox7.Text = dGPrecio(hti.Row, 4)

                ' modificar is set only after both values are copied, so a failure while reading
                ' the cells leaves it at 0.
                modificar = 1     ''''''Modificacion''''''''''
                dGPrecio.Select(hti.Row)
                Me.cmdSiguiente.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Fecha1.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Needs a non-empty Fecha1 and a picked row (modificar 1). On success it reloads the grid,
    ''' then NuevoPrecio clears the detail fields and, when a product is shown, resets modificar, so
    ''' each further save needs a fresh pick. On failure the entered values stay in place.
    ''' </summary>
    Public Sub GrabarPrecio()
        If Fecha1.Text.Trim = "" Then
            Mensaje("Ingrese una Fecha de Vencimiento", Nothing)
            Fecha1.Focus()
            Exit Sub
        End If

        If modificar = 0 Then
            Mensaje("Seleccione un Vencimiento / Lote de la grilla", Nothing)
            Exit Sub
        End If

        ' New date and batch go with the original values held in the Tags, filled from the grid
        ' row that was picked.
        If SentMantenimientoVcto.Modificar(Val(TextBox1.Tag), SucCodigo, UsuCodigo, EmpCodigo, Fecha1.Text, TextBox7.Text, Fecha1.Tag, TextBox7.Tag) = True Then
            Mensaje("Se ha modificado correctamente el Vencimiento / Lote", Nothing)
            CargarGrilla()
            NuevoPrecio()
            HabilitarBotones()
            HabilitarBotonesDet()
        Else
            Mensaje("El Vencimiento / Lote no se modifico", Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Empties only the detail fields and their labels. Text values are cleared, but Tags,
    ''' including the originals held in Fecha1.Tag and TextBox7.Tag, stay set until the next grid
    ''' pick overwrites them.
    ''' </summary>
    Public Sub LimpiarDetPrecio()
        TextBox5.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda4.Text = ""

    End Sub
    ''' <summary>
    ''' Does nothing when no product is shown. Otherwise it sets TextBox5, TextBox6 and TextBox9 to
    ''' the same read-only states as HabilitarBotonesDet, drops the pending row pick and clears the
    ''' detail fields.
    ''' </summary>
    Public Sub NuevoPrecio()
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        modificar = 0    ''''''Modificacion''''''''''
        LimpiarDetPrecio()
        Fecha1.Focus()
    End Sub
    Public Sub EliminarPrecio()

    End Sub

    ''' <summary>
    ''' A DECIMALES value of "0" for the currency in TextBox9.Tag gives 0 decimals; any other result
    ''' gives CANDECIMALESIMPORTE. The count is handed to TxtMoneda1 as a string.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox9.Tag), EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda1.TxtMonedaDecimales = CStr(canDecimales)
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
    ''' Sets read-only states only. Branch, list, TxtMoneda2 and TxtMoneda3 become editable, while
    ''' the currency box TextBox9 stays read-only, which also turns off the * lookup in
    ''' TextBox9_KeyPress.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
