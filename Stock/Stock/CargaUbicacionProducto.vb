' Lets the user choose a branch, list its product rack locations in a DataGrid, and place, change
' or remove a product at a location given by zone, line, module, level and place. The constructor
' clears the fields and reads the gradient colours from ElriVo.xml, and Load builds the captions
' and empty tables before VerificarDatos fetches the branch codes into dtCodigo. Navigation moves
' the BindingContext position on dtCodigo, and AsignarDataBinds turns the current row into the
' branch fields, reloads the grid through CargarGrilla and clears the detail boxes. A grid click
' copies a row into the detail boxes. GrabarUbicacion validates them, writes through
' SentProducto.Producto and reloads the grid. The branch code in TextBox5.Tag, the product code in
' TextBox1.Tag, the rows in dt and codProductoSiguiente are shared by these steps.
Imports vb = Microsoft.VisualBasic
Imports System
Imports MetroFramework

Imports SentProducto
Imports WinPopup
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports Stock.BD
Imports Funcion

Namespace Stock
Partial Public Class CargaUbicacionProducto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every database read and write for locations (branch codes, descriptions, grid rows,
    ''' exists/insert/update/delete) goes through this instance.
    ''' </summary>
    Private sentProducto As New SentProducto.Producto
    ''' <summary>
    ''' Used here only for AllTrim when grid cell values are compared in CargarGrilla and
    ''' buscarGrilla.
    ''' </summary>
    Private sentcadena As New Funcion.Cadenas
    ''' <summary>
    ''' Gate for VerificarDatos: True means dtCodigo must be fetched again. VerificarDatos clears it
    ''' after loading and Cancelar sets it back.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names, not Color values. Configuraciones and ColorChanged keep them current, and
    ''' _Closing writes them back to ElriVo.xml.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

    ''' <summary>
    ''' TEXT_ANTERIOR and anterior_prioridad are snapshots of TxtMoneda1 and TextBox7 taken after a
    ''' grid click. TEXT_ACTUAL and actual_prioridad follow each later change of those boxes.
    ''' </summary>
    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String
    Dim anterior_prioridad As String
    Dim actual_prioridad As String

    ''' <summary>
    ''' dtCodigo holds the branch codes that the navigation buttons walk, dtDescripcion holds number
    ''' and description of the current branch, and dt holds the location rows shown in the grid.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dt As DataTable
    Dim condicion_guardar As Boolean

    Dim estado_generacion As Integer

    ''' <summary>
    ''' Passed to InsertarUbicacionProducto when a new location is stored.
    ''' </summary>
    Dim estadoUbicacion As Integer

    ''' <summary>
    ''' Set by DecimalMoneda and pushed into TxtMoneda1 as its decimal count.
    ''' </summary>
    Dim canDecimales As Integer
    Dim dtListaBuscar As DataTable
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String

    ''' <summary>
    ''' 1 once a grid row has been copied into the detail boxes, 0 after Limpiar, NuevaUbicacion or
    ''' at the start of a grid click.
    ''' </summary>
    Dim modificar As Integer = 0


    ''' <summary>
    ''' Starts as "SELECCIONE OPCION" in texto. buscarGrilla sets it to "" for any of the six combo
    ''' items, and from then on TextBox6_Validated requires a zone.
    ''' </summary>
    Dim marcaZona As String
    ''' <summary>
    ''' Product code of the last validated barcode. CargarGrilla selects that product's row after a
    ''' reload, and 0 means no row is selected.
    ''' </summary>
    Dim codProductoSiguiente As Long

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Limpiar and Configuraciones set control properties, so they must run after
        ' InitializeComponent has created the controls.
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
    End Sub

#End Region

    ''' <summary>
    ''' Refresh repaints the gradient. The colour's Name is what _Closing writes to the settings
    ''' file and what Configuraciones reads back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the normal background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. Drawing errors are swallowed, and the Nothing
    ''' check covers a brush constructor that threw before br was assigned.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Las filas que utilizan la dll MgDateTime no aceptan ser
        ' ejecutadas en el Constructor del formulario, por alguna extraña razon,
        ' por lo que debio hacerse una excepcion en el DataGrid que es el
        ' empleado en cargar() y lanza un error la primera vez
        Try
            ' Rebuilds the grid's table style on each resize and ignores any exception it raises.
            DGStyle()
        Catch ex As Exception
        End Try
        ' The gradient is computed from ClientRectangle, so it must be repainted after a size
        ' change or the old gradient stays on screen.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. It applies the entries whose key
    ''' is the form Name plus "Color1" or "Color2". A missing file makes doc.Load throw out of the
    ''' constructor.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim strFileName As String = assm.Location
        Dim strItem As String = strFileName
        strItem = System.IO.Path.GetDirectoryName(strFileName)

        ' The settings file is looked up in the folder of the executing assembly, not in the
        ' working directory.
        Dim legacyRefFi As New FileInfo(strItem + "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.Load(legacyRefFi.FullName)

        ' Only "add" children of configuration/Usuario are examined. Each key is compared to the
        ' form Name with the suffix, so each form keeps its own pair of colours in the same file.
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
        ' The names are stored even when no key matched, so a later _Closing writes back the
        ' designer defaults rather than Nothing.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Writes color1 and color2 into the matching "add" entries of ElriVo.xml. Entries are only
    ''' updated, never created, so a form whose keys are absent from the file keeps no colours
    ''' between runs.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim strFileName As String = assm.Location
        Dim strItem As String = strFileName
        strItem = System.IO.Path.GetDirectoryName(strFileName)

        Dim legacyRefFi As New FileInfo(strItem + "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.Load(legacyRefFi.FullName)


        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If

        Next

        ' The whole document is saved back over the same file it was loaded from.
        doc.Save(legacyRefFi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in texto. Escape (27) closes the form, which also triggers
    ''' _Closing and the colour save.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Ascii As Short = Asc(e.KeyChar)
        If Ascii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Enables search and record navigation. cmdEliminar stays disabled here as well as in
    ''' DeshabilitarBotones.
    ''' </summary>
    Sub HabilitarBotones()
        Me.cmdEliminar.Enabled = False
        Me.cmdbuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub

    Sub DeshabilitarBotones()
        Me.cmdEliminar.Enabled = False
        Me.cmdbuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads the company's branch codes into dtCodigo once per CargarDatos = True and then binds
    ''' the current one. dtCodigo must already exist, which is why _Load calls texto first.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentProducto.DsRecorrerCodigoUbiProducto(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the branch fields (TextBox5, Label13) and the grid as well as most detail fields.
    ''' LimpiarDetUbicacion, unlike this method, keeps the branch and grid but also clears TextBox8
    ''' and TxtMoneda1.
    ''' </summary>
    Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox9.Text = ""
        Me.Label2.Text = ""
        Me.Label3.Text = ""
        Me.Label4.Text = ""
        Me.Label5.Text = ""
        Me.Label13.Text = ""
        Me.Label20.Text = ""

        modificar = 0

        Me.dGPrecio.DataSource = Nothing
        Me.dGPrecio.TableStyles.Clear()
    End Sub

    ''' <summary>
    ''' Creates the three DataTables that VerificarDatos and AsignarDataBinds rely on, so it must
    ''' run before them. It also sets captions, fonts and tooltips.
    ''' </summary>
    Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")

        Me.Label1.Text = "Producto*"
        Me.Label6.Text = "Sucursal"
        Me.Label7.Text = "Zona"
        Me.Label10.Text = "Nivel"

        Me.Label12.Text = "Modulo"
        Me.Label14.Text = "Linea"

        Me.Label1.Visible = True
        Me.Label2.Visible = True

        Me.TextBox1.Visible = True

        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdbuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"

        Me.Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool.SetToolTip(Me.cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Ubicacion de Productos en Racks"

        Label6.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label13.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox5.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        Label7.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label3.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox6.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        Me.Label1.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Me.Label2.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        'Lista de busqueda
        dtListaBuscar = New DataTable("LISTA")
        Me.ComboBox1.Items.Clear()
        ' SelectedIndex 0 selects "PRODUCTO", the first item added by CargarCombobox1. Any failure
        ' here leaves the combo empty without stopping the load.
        Try
            CargarCombobox1()
            Me.ComboBox1.SelectedIndex = 0
        Catch ex As Exception
            ' Deliberadamente vacio
        End Try

        ' Escape handling is added here at Load rather than with Handles, so it is attached once
        ' per form instance.
        AddHandler Me.KeyPress, AddressOf Salir
        marcaZona = "SELECCIONE OPCION"
    End Sub

    ''' <summary>
    ''' Order matters: texto creates the tables, and VerificarDatos then loads branch codes and,
    ''' through AsignarDataBinds and CargarGrilla, the grid.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        HabilitarBotones()
        VerificarDatos()

        Me.ActiveControl = TextBox6
        TextBox6.Focus()
        TextBox6.Select()
        TextBox6.Focus()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub

    ''' <summary>
    ''' The Eliminar method called here contains no statements, and cmdEliminar is kept disabled by
    ''' both button-state methods.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub


    ''' <summary>
    ''' Each navigation handler moves the branch position and then makes the branch and zone boxes
    ''' editable again.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            Me.cmdbuscar.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub

    Sub Eliminar()

    End Sub

    Sub Cancelar()
        ' Setting CargarDatos before VerificarDatos forces dtCodigo to be fetched again. Limpiar
        ' runs first so the reload starts from empty fields with modificar = 0.
        Me.TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Navigation works on the CurrencyManager for dtCodigo. It clamps Position to the valid range,
    ''' so Anterior on row 0 stays on row 0 and Siguiente on the last row stays there.
    ''' AsignarDataBinds then reads the row at that position.
    ''' </summary>
    Sub Primero()
        VerificarDatos()

        Me.BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()

        ' For example, with three branches at position 0, Position -= 1 asks for -1, the manager
        ' keeps 0, and the first branch is shown again.
        Me.BindingContext(dtCodigo).Position() -= 1
        AsignarDataBinds()

        HabilitarBotonesDet()
    End Sub

    Sub Siguiente()
        VerificarDatos()

        Me.BindingContext(dtCodigo).Position() += 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        VerificarDatos()

        ' Count - 1 is the last index, for example 4 when dtCodigo has five branch rows.
        Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()

        ' Opens the shared lookup over locations joined to branches for this company, showing
        ' zone, line, module and level. The chosen key comes back in the global
        ' Campo_clave_tablas, and 0 means nothing was chosen.
        Call Buscar_Tabla_Ultimo(" UBICACIONPRODUCTO UP " & vbNewLine & _
                                 " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = UP.CODSUCURSAL ", _
                                " S.DESSUCURSAL", _
                                "S.CODSUCURSAL", _
                                "S.NUMSUCURSAL", _
                                "Buscar Ubicación de Producto", " UP.CODEMPRESA = ", _
                                "", _
                                "", _
                                " UP.ZONA", "Zona", _
                                "UP.LINEA", "Linea", _
                                "UP.MODULO", "Modulo", _
                                "UP.NIVEL", "Nivel")

        If Not Campo_clave_tablas = 0 Then
            ' The Tag is set before AsignarDataBindsBuscar because CargarGrilla inside it reads
            ' the branch code from TextBox5.Tag.
            Me.TextBox5.Tag = Campo_clave_tablas
            Call AsignarDataBindsBuscar(Campo_clave_tablas)

            Me.TextBox5.Tag = Campo_clave_tablas
            ' Branch number and description are then read directly from SUCURSAL for the chosen
            ' key.
            Me.TextBox5.Text = funcion.Descripcion_Tabla("RTRIM(NUMSUCURSAL)", _
                     "SUCURSAL", _
                     "CODSUCURSAL", _
                     Campo_clave_tablas, _
                     EmpCodigo, True)

            Me.Label13.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", _
                 "SUCURSAL", _
                 "CODSUCURSAL", _
                 Campo_clave_tablas, _
                 EmpCodigo, True)

            Me.TextBox5.Focus()
        End If
    End Sub

    Private Sub LimpiarDataBinds()
        Me.TextBox5.DataBindings.Clear()
        Me.Label13.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Binds TextBox5.Tag to dtCodigo so that the branch code of the current navigation row is
    ''' copied into the Tag. It uses that code to fetch the branch number and description, binds
    ''' them into TextBox5 and Label13, and then removes every binding. The values stay as plain
    ''' text and later edits do not flow back into the tables. The grid is then reloaded for that
    ''' branch and the detail boxes are cleared.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDataBinds()
        Me.TextBox5.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUCURSAL"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentProducto.DsRecorrerDescripcionUbi(Val(Me.TextBox5.Tag), EmpCodigo)
        Me.TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        LimpiarDataBinds()
        CargarGrilla()
        LimpiarDetUbicacion()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the branch code comes from the parameter instead of dtCodigo.
    ''' Tag is not bound, so the caller must already have set TextBox5.Tag for CargarGrilla.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        LimpiarDataBinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentProducto.DsRecorrerDescripcionUbi(parametro_busqueda, EmpCodigo)
        Me.TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        LimpiarDataBinds()
        CargarGrilla()
        LimpiarDetUbicacion()
        HabilitarBotonesDet()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        ' StringCadena is the set of accepted characters. Anything outside it becomes 0 and is
        ' swallowed at the end, so Enter and "*" act only if they are in that set.
        If InStr(StringCadena, Chr(Ascii)) = 0 Then Ascii = 0

        ' "*" opens the product lookup limited to active products of the company, and a chosen
        ' product fills code, barcode and description.
        If Ascii = 42 And TextBox1.ReadOnly = False Then
            Call Buscar_Tabla( _
                "PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", _
                "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
                "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        ' Enter in the product box saves the location, which is the last step of the Enter chain.
        If Ascii = 13 Then GrabarUbicacion()

        If Ascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves through TextBox5, TextBox6, TextBox9, TextBox7, TextBox3, TextBox8 and TextBox1.
    ''' In TextBox5, "*" opens an unfiltered branch lookup.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then Ascii = 0

        If Ascii = 13 Then
            TextBox6.Focus()
        End If

        If Ascii = 42 And TextBox5.ReadOnly = False Then
            Call Buscar_Tabla( _
                "SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", _
                "", "", "", "", "", "", _
                "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If Ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then Ascii = 0

        If Ascii = 13 Then
            TextBox9.Focus()
        End If

        If Ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then Ascii = 0

        If Ascii = 13 Then
            TextBox3.Focus()
        End If

        If Ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then Ascii = 0

        If Ascii = 13 Then
            TextBox7.Focus()
        End If

        If Ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        ' Enter here saves, like Enter in TextBox1. The Else only means the key was accepted by
        ' StringCadena.
        If InStr(StringCadena, Chr(Ascii)) = 0 Then
            Ascii = 0
        Else
            If Ascii = 13 Then
                GrabarUbicacion()
            End If
        End If

        If Ascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up (38) and Down (40) arrows move focus along a separate chain from the Enter order. For
    ''' example, Down from TextBox1 goes to TextBox9, and Down from TxtMoneda1 wraps to TextBox5.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox3.Focus()
            Case 40 ' Flecha Abajo
                TextBox9.Focus()
        End Select

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                Me.cmdbuscar.Focus()
            Case 40 ' Flecha Abajo
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox5.Focus()
            Case 40 ' Flecha Abajo
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox9.Focus()
            Case 40 ' Flecha Abajo
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox6.Focus()
            Case 40 ' Flecha Abajo
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox7.Focus()
            Case 40 ' Flecha Abajo
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' The string returned by the shared branch validation is shown through Mensaje.
        Call Mensaje( _
            funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox5, Me.Label13, _
            "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", " NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' The zone is required only after marcaZona has been cleared by a grid search. Before
        ' that, an empty zone passes this check, although GrabarUbicacion still demands it.
        If Me.TextBox6.Text = "" And marcaZona <> "SELECCIONE OPCION" Then
            Call Mensaje("Favor Ingrese la Zona")
            Me.TextBox6.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Module and line are always required when their boxes lose focus, and focus is sent back
        ' to the empty box.
        If Me.TextBox7.Text = "" Then
            Call Mensaje("Favor Ingrese el Modulo")
            Me.TextBox7.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Me.TextBox9.Text = "" Then
            Call Mensaje("Favor Ingrese la Linea")
            Me.TextBox9.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fetches the location rows of the branch in TextBox5.Tag into dt and shows them when the grid
    ''' is visible and a branch number is present. Otherwise it falls back to the global SucCodigo
    ''' and fills the branch number and description. On that path the rows fetched into dt are not
    ''' shown until the next call.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = sentProducto.CargarUbicacionProducto(Val(Me.TextBox5.Tag), CANDECIMALESIMPORTE, EmpCodigo)
        Dim i, f, xpos, val_codigo As Integer

        If dGPrecio.Visible = True And Me.TextBox5.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGPrecio.DataSource = dt
                If dt.Rows.Count > 0 Then
                    For f = 1 To dt.Rows.Count
                        ' The trimmed CODPRODUCTO text is converted to Integer so it can be
                        ' compared with codProductoSiguiente.
                        val_codigo = sentcadena.AllTrim(dt.Rows(f - 1).Item("CODPRODUCTO"))
                        If val_codigo = codProductoSiguiente And codProductoSiguiente <> 0 Then
                            xpos = 1
                            Exit For
                        End If
                    Next
                End If
                ' Suppose the product in codProductoSiguiente is found at row index 2. The loop
                ' stops with f = 3, so row index f - 1 = 2 is selected. If no row matches,
                ' xpos stays 0 and the grid keeps its default cursor.
                Dim j As Integer
                If xpos = 1 Then
                    j = f - 1
                    ' Column 1 is the hidden CODSUCURSAL column defined in DGStyle, so the cursor
                    ' lands on the row without a visible cell being focused.
                    Dim aCurrentCell As New DataGridCell(j, 1)
                    dGPrecio.Select(j)
                    dGPrecio.CurrentCell = aCurrentCell
                End If
            Else
                ' An empty result clears both the style and the data source so that no rows from a
                ' previous branch remain.
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        Else
            Me.TextBox5.Tag = SucCodigo
            Me.TextBox5.Text = funcion.Descripcion_Tabla("RTRIM(NUMSUCURSAL)", _
                    "SUCURSAL", _
                    "CODSUCURSAL", _
                    Me.TextBox5.Tag, _
                    EmpCodigo, True)

            Me.Label13.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", _
                "SUCURSAL", _
                "CODSUCURSAL", _
                Me.TextBox5.Tag, _
                EmpCodigo, True)
        End If

        ' Focus always returns to the zone box, so every caller that reloads the grid also moves
        ' the user to the zone.
        Me.TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Reloads dt and copies each row into the detail boxes in turn, so after the loop the boxes
    ''' hold the last row. With three rows, row index 2 is left in the fields. The Finally then
    ''' shows the grid and puts the cursor on that same last row, even if a row lacked a column and
    ''' the copying threw.
    ''' </summary>
    Private Sub CargarDetalleUbicacionProducto()
        dt = sentProducto.CargarUbicacionProducto(Val(Me.TextBox5.Tag), CANDECIMALESIMPORTE, EmpCodigo)

        Dim i As Integer

        Try
            For i = 0 To dt.Rows.Count - 1
                Me.TextBox5.Tag = dt.Rows(i).Item("CODSUCURSAL")
                Me.TextBox5.Text = dt.Rows(i).Item("NUMSUCURSAL")
                Me.Label13.Text = dt.Rows(i).Item("DESSUCURSAL")
                Me.TextBox6.Text = dt.Rows(i).Item("ZONA")
                Me.TextBox9.Text = dt.Rows(i).Item("LINEA")
                Me.TextBox7.Text = dt.Rows(i).Item("MODULO")
                Me.TextBox3.Text = dt.Rows(i).Item("NIVEL")

                Me.TextBox8.Text = dt.Rows(i).Item("LUGAR")

                Me.TextBox1.Tag = dt.Rows(i).Item("CODPRODUCTO")
                Me.TextBox1.Text = dt.Rows(i).Item("CODIGOBARRA")
                Me.Label2.Text = dt.Rows(i).Item("DESPRODUCTO")
            Next
        Finally
            If dGPrecio.Visible = True And Me.TextBox5.Text <> "" Then
                If dt.Rows.Count <> 0 Then
                    DGStyle()
                    dGPrecio.DataSource = dt
                    Dim fila As Integer = dt.Rows.Count - 1
                    Dim aCurrentCell As New DataGridCell(fila, 0)
                    dGPrecio.CurrentCell = aCurrentCell
                Else
                    dGPrecio.TableStyles.Clear()
                    dGPrecio.DataSource = Nothing
                End If
            End If
        End Try

        Me.TextBox8.Focus()
    End Sub

    ''' <summary>
    ''' Only makes the grid visible. CargarGrilla fills it only when it is visible, so hiding it
    ''' stops reloads from showing rows.
    ''' </summary>
    Public Sub Grilla()
        Dim i, f, xpos As Integer

        If dGPrecio.Visible = True Then

        Else
            dGPrecio.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' The column order here is a contract with dGPrecio_MouseUp, which reads cells by index: 0
    ''' CODUBICACION, 1 CODSUCURSAL, 2 NUMSUCURSAL, 3 CODIGOBARRA, 4 DESPRODUCTO, 5 ZONA, 6 LINEA, 7
    ''' MODULO, 8 NIVEL, 9 LUGAR, 10 OCUPADO. Reordering columns changes which box each value
    ''' reaches.
    ''' </summary>
    Private Sub DGStyle()
        Dim ts As New DataGridTableStyle
        Dim dtb As DataGridTextBoxColumn
        Dim dtbC As DataGridTextBoxColumn
        Dim dtbE As DataGridTextBoxColumn
        Dim dtbT As DataGridTextBoxColumn

        ' A DataGridTableStyle applies only to a table whose TableName equals MappingName. The
        ' table that CargarGrilla receives must therefore be named RESULTADO for these columns to
        ' be used.
        ts.MappingName = "RESULTADO"
        ts.AlternatingBackColor = Color.LightGray

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "CODUBICACION"
        dtb.HeaderText = "CODUBICACION"
        ' Width 0 hides the location and branch codes while keeping them at indexes 0 and 1 for
        ' the click handler.
        dtb.Width = 0
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "CODSUCURSAL"
        dtb.HeaderText = ""
        dtb.Width = 0
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "NUMSUCURSAL"
        dtb.HeaderText = "SUCURSAL"
        dtb.Width = 80
        ts.GridColumnStyles.Add(dtb)


        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "CODIGOBARRA"
        dtb.HeaderText = "PRODUCTO"
        dtb.Width = 80
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "DESPRODUCTO"
        dtb.HeaderText = "DESCRIPCION"
        dtb.Width = 120
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "ZONA"
        dtb.HeaderText = "ZONA"
        dtb.Width = 60
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "LINEA"
        dtb.HeaderText = "LINEA"
        dtb.Width = 60
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "MODULO"
        dtb.HeaderText = "MODULO"
        dtb.Width = 60
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "NIVEL"
        dtb.HeaderText = "NIVEL"
        dtb.Width = 60
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "LUGAR"
        dtb.HeaderText = "LUGAR"
        dtb.Width = 60
        ts.GridColumnStyles.Add(dtb)

        dtb = New DataGridTextBoxColumn()
        dtb.MappingName = "OCUPADO"
        dtb.HeaderText = "OCUPADO"
        dtb.Width = 70
        ts.GridColumnStyles.Add(dtb)

        '***********************************Color de Columna de la Grilla***********
        ts.SelectionBackColor = Drawing.Color.PaleGreen
        '**************************************************************

        ' Le asigno el estilo
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(ts)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Ubicacion de Productos en Racks"
    End Sub

    ''' <summary>
    ''' Copies the clicked row into the detail boxes: zone, line, module, level, place, barcode and
    ''' description. It resolves the product code from the barcode and keeps the location code in
    ''' TextBox10.Tag for EliminarUbicacion.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Dim i As Integer
        Try
            For i = 0 To dt.Rows.Count - 1
                If dGPrecio.IsSelected(i) = True Then
                    dGPrecio.[Select](i)
                End If
            Next

            modificar = 0
            'Selecciona
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' HitTest gives -1 for clicks on headers or empty space. Exit Sub still runs the
            ' Finally, which focuses TxtMoneda1, but it skips the snapshots taken after the Try.
            If hti.Row = -1 Then Exit Sub

            Me.TextBox6.Text = dGPrecio.Item(hti.Row, 5)
            Me.TextBox9.Text = dGPrecio.Item(hti.Row, 6)
            Me.TextBox7.Text = dGPrecio.Item(hti.Row, 7)
            Me.TextBox3.Text = dGPrecio.Item(hti.Row, 8)

            Me.TextBox8.Text = dGPrecio.Item(hti.Row, 9)

            'Esto controla si el codigo existe para el producto
            Me.TextBox1.Text = dGPrecio.Item(hti.Row, 3)
            Me.Label2.Text = dGPrecio.Item(hti.Row, 4)
            ' The grid style shows only the barcode, so the product code is looked up again from
            ' PRODUCTOS.
            Me.TextBox1.Tag = funcion.Validar_Tabla("CODPRODUCTO", _
                                                    "PRODUCTOS", _
                                                    "CODIGOBARRA", _
                                                    Me.TextBox1.Text, _
                                                    EmpCodigo, True)
            Me.TextBox10.Tag = dGPrecio.Item(hti.Row, 0)

            ' Set only after every cell was copied. An exception above leaves modificar at 0.
            modificar = 1

            ' The decimal count depends on TextBox9.Tag, which this handler does not change.
            DecimalMoneda()

            dGPrecio.[Select](hti.Row)

            cmdSiguiente.Enabled = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            TxtMoneda1.Focus()
        End Try

        TEXT_ANTERIOR = TxtMoneda1.Text
        anterior_prioridad = Me.TextBox7.Text

    End Sub

    ''' <summary>
    ''' These texts must match the Case labels in buscarGrilla, which maps each to a dt column.
    ''' </summary>
    Private Sub CargarCombobox1()
        Me.ComboBox1.Items.Add("PRODUCTO")
        Me.ComboBox1.Items.Add("LINEA")
        Me.ComboBox1.Items.Add("MODULO")
        Me.ComboBox1.Items.Add("NIVEL")
        Me.ComboBox1.Items.Add("LUGAR")
        Me.ComboBox1.Items.Add("OCUPADO")
    End Sub

    Sub GrabarUbicacion()
        ' The product box is validated first, so a save triggered by Enter in TextBox1 uses the
        ' product code for the barcode just typed.
        TextBox1_Validated(Nothing, Nothing)
        ' Required fields are checked in this order: branch, zone, line, module and level. The
        ' first empty one gets a message and the focus. The place (TextBox8) is not required.
        If Me.TextBox5.Text.Trim = "" Then
            Call Mensaje("Ingrese una Sucursal")
            Me.TextBox5.Focus()
            Exit Sub
        End If

        If Me.TextBox6.Text.Trim = "" Then
            Call Mensaje("Ingrese una Zona")
            Me.TextBox6.Focus()
            Exit Sub
        End If

        If Me.TextBox9.Text.Trim = "" Then
            Call Mensaje("Ingrese una Linea")
            Me.TextBox9.Focus()
            Exit Sub
        End If

        If Me.TextBox7.Text.Trim = "" Then
            Call Mensaje("Ingrese un Modulo")
            Me.TextBox7.Focus()
            Exit Sub
        End If

        If Me.TextBox3.Text.Trim = "" Then
            Call Mensaje("Ingrese el Nivel")
            Me.TextBox3.Focus()
            Exit Sub
        End If

        ' With a product, an existing location for the same zone, line, module, level, place and
        ' branch is updated to this product. Otherwise a new location is inserted.
        If Me.TextBox1.Text.Trim <> "" Then
            If sentProducto.ExisteDetalleUbicacion(Me.TextBox6.Text, _
                                                    Me.TextBox9.Text, _
                                                    Me.TextBox7.Text, _
                                                    Me.TextBox3.Text, _
                                                    Me.TextBox8.Text, _
                                                    Me.TextBox5.Tag, EmpCodigo) Then
                If sentProducto.ModificarUbicacionProducto(Me.TextBox6.Text, _
                                                            Me.TextBox9.Text, _
                                                            Me.TextBox7.Text, _
                                                            Me.TextBox3.Text, _
                                                            Me.TextBox8.Text, _
                                                            Val(Me.TextBox1.Tag), _
                                                            Me.TextBox5.Tag, UsuCodigo, EmpCodigo) Then

                    Call Mensaje("Se ha modificado correctamente el Producto")
                    CargarGrilla()
                    Call HabilitarBotones()
                    HabilitarBotonesDet()

                Else

                    Call Mensaje("El Producto no se modificó")


                End If
            Else
                'estadoUbicacion = Estado del Producto Ubicado(1) o Desubicado(0)
                estadoUbicacion = 1

                If sentProducto.InsertarUbicacionProducto(Me.TextBox6.Text, _
                                                    Me.TextBox9.Text, _
                                                    Me.TextBox7.Text, _
                                                    Me.TextBox3.Text, _
                                                    Me.TextBox8.Text, _
                                                    Me.TextBox1.Tag, _
                                                    estadoUbicacion, _
                                                    Me.TextBox5.Tag, UsuCodigo, EmpCodigo) Then

                    Call Mensaje("Se ha guardado correctamente la Ubicación del Producto")
                    CargarGrilla()
                    Call HabilitarBotones()

                Else
                    Call Mensaje("La Ubicación del Producto no se ha guardado")
                End If
            End If
        Else
            Me.TextBox1.Tag = 0
            Me.Label2.Text = ""
            If sentProducto.ModificarUbicacionProducto(Me.TextBox6.Text, _
                                                    Me.TextBox9.Text, _
                                                    Me.TextBox7.Text, _
                                                    Me.TextBox3.Text, _
                                                    Me.TextBox8.Text, _
                                                    Val(Me.TextBox1.Tag), _
                                                    Me.TextBox5.Tag, UsuCodigo, EmpCodigo) Then

                Call Mensaje("Se ha modificado correctamente el Producto")
                CargarGrilla()
                Call HabilitarBotones()
                HabilitarBotonesDet()
            Else
                Call Mensaje("El Producto no se modificó")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Clears the detail boxes but keeps the branch and the grid. TextBox1.Tag is set to 0 so that
    ''' a save without a product cannot reuse an earlier product code.
    ''' </summary>
    Sub LimpiarDetUbicacion()
        Me.TextBox1.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox1.Tag = 0
        Me.Label2.Text = ""
        Me.Label3.Text = ""
        Me.Label4.Text = ""
        Me.Label5.Text = ""
        Me.Label20.Text = ""
        TxtMoneda1.Text = ""

    End Sub

    ''' <summary>
    ''' Needs a branch number first. It makes the branch and zone boxes editable, clears the detail
    ''' fields and resets modificar before the user types a new location.
    ''' </summary>
    Sub NuevaUbicacion()

        If Me.TextBox5.Text = "" Then
            Exit Sub
        End If
        Me.TextBox5.ReadOnly = False
        Me.TextBox6.ReadOnly = False

        modificar = 0
        LimpiarDetUbicacion()

        Me.TextBox6.Focus()
    End Sub

    Sub EliminarUbicacion()

        ' After confirmation, the delete is given the typed location, the product code and
        ' TextBox10.Tag, which holds the location code from the last grid click. On success the
        ' fields are cleared and the grid is reloaded.
        If MsgBox("¿Está seguro de Eliminar la Ubicación del Producto " & Me.TextBox1.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mantenimiento de Productos en Racks") = MsgBoxResult.Yes Then
            If sentProducto.EliminarUbicacionProducto(Me.TextBox6.Text, _
                                                        Me.TextBox9.Text, _
                                                        Me.TextBox7.Text, _
                                                        Me.TextBox3.Text, _
                                                        Me.TextBox8.Text, _
                                                        Me.TextBox1.Tag, _
                                                        Me.TextBox10.Tag, _
                                                        Me.TextBox5.Tag, UsuCodigo, EmpCodigo) Then
                Call Mensaje("La Ubicación del Producto se ha eliminado")
                LimpiarDetUbicacion()
                CargarGrilla()
            Else
                Call Mensaje("La Ubicación del Producto no se ha eliminado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up DECIMALES for the currency whose code is Val(TextBox9.Tag). Only the exact text "0"
    ''' gives zero decimals, and any other result, such as "2", uses CANDECIMALESIMPORTE instead of
    ''' that number.
    ''' </summary>
    Sub DecimalMoneda()
        If funcion.Descripcion_Tabla( _
            "DECIMALES", _
            "MONEDA", _
            "CODMONEDA", Val(Me.TextBox9.Tag), EmpCodigo, True) = "0" Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda1.TxtMonedaDecimales = Me.canDecimales
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevaUbi.Click
        NuevaUbicacion()
    End Sub

    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarUbi.Click
        GrabarUbicacion()
    End Sub

    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarUbi.Click
        EliminarUbicacion()
    End Sub

    ''' <summary>
    ''' Called after navigation and grid reloads so the branch, zone and both currency boxes are
    ''' editable again.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        Me.TextBox5.ReadOnly = False
        Me.TextBox6.ReadOnly = False
        Me.TxtMoneda2.ReadOnly = False
        Me.TxtMoneda3.ReadOnly = False
    End Sub


    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        actual_prioridad = Me.TextBox7.Text

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then
            Ascii = 0
        Else
            ' Enter in the level box moves to the place box, and Up and Down keep the same
            ' neighbours.
            If Ascii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If Ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox7.Focus()
            Case 40 ' Flecha Abajo
                TextBox8.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Search box for the grid. Enter searches the column chosen in ComboBox1, and "*" opens an
    ''' unfiltered product lookup that fills this box and Label20.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then Ascii = 0

        If Ascii = 13 Then buscarGrilla()

        If Ascii = 42 And TextBox4.ReadOnly = False Then
            Call Buscar_Tabla( _
                "PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", _
                "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
                "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If Ascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Maps the combo choice to a dt column, clears every row selection and scans dt for the first
    ''' row whose trimmed value equals TextBox4.Text. For example, with LINEA chosen, "3" typed and
    ''' rows with lines "1", "3", "3", the loop stops at f = 2 and row index 1 is selected. The
    ''' search box is cleared whether or not a match was found.
    ''' </summary>
    Private Sub buscarGrilla()
        Dim fila As Integer
        Dim campoBuscar As String
        Dim existe As Integer = 0
        Dim f As Integer
        Dim campoComparar As String
        Dim campoDatabase As String

        Select Case ComboBox1.SelectedItem
            Case "PRODUCTO"
                campoDatabase = "CODIGOBARRA"
                ' Any chosen item clears marcaZona, which from then on makes the zone mandatory in
                ' TextBox6_Validated.
                marcaZona = ""
            Case "LINEA"
                campoDatabase = "LINEA"
                marcaZona = ""
            Case "MODULO"
                campoDatabase = "MODULO"
                marcaZona = ""
            Case "NIVEL"
                campoDatabase = "NIVEL"
                marcaZona = ""
            Case "LUGAR"
                campoDatabase = "LUGAR"
                marcaZona = ""
            Case "OCUPADO"
                campoDatabase = "OCUPADO"
                marcaZona = ""
        End Select

        If dt.Rows.Count > 0 Then
            For f = 1 To dt.Rows.Count
                dGPrecio.UnSelect(f - 1)
            Next
        End If

        If dt.Rows.Count > 0 Then
            For f = 1 To dt.Rows.Count
                campoComparar = sentcadena.AllTrim(dt.Rows(f - 1).Item(campoDatabase))
                If campoComparar = TextBox4.Text Then
                    existe = 1
                    Exit For
                End If
            Next
        End If

        If existe = 0 Then
            MsgBox("Dato ingresado inexistente")
        Else
            ' f is one-based in the loop, so the row index is f - 1, and column 1 is the hidden
            ' branch column.
            fila = f
            Dim aCurrentCell As New DataGridCell(fila - 1, 1)
            Me.dGPrecio.Select(fila - 1)
            Me.dGPrecio.CurrentCell = aCurrentCell
        End If

        Me.TextBox4.Text = ""

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case 38 ' Flecha arriba
                TextBox3.Focus()
            Case 40 ' Flecha Abajo
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the place box moves to the product box, where the next Enter saves.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then
            Ascii = 0
        Else
            If Ascii = 13 Then
                TextBox1.Focus()
            End If
        End If

        If Ascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Turns the typed barcode into the code of an active product of the company, then rewrites the
    ''' box with the trimmed barcode stored for that code and fills the description. An empty box
    ''' leaves the Tag as it was.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If Me.TextBox1.Text <> "" Then
            Me.TextBox1.Tag = funcion.Validar_Tabla("CODPRODUCTO", _
                                                "PRODUCTOS", _
                                                "CODIGOBARRA", _
                                                Me.TextBox1.Text, _
                                                EmpCodigo & "AND PRODUCTOACTIVO = 1", True)
            Me.TextBox1.Text = funcion.Descripcion_Tabla("RTRIM(CODIGOBARRA)", _
                "PRODUCTOS", _
                "CODPRODUCTO", _
                Me.TextBox1.Tag, _
                EmpCodigo, True)

            Me.Label2.Text = funcion.Descripcion_Tabla("RTRIM(DESPRODUCTO)", _
                "PRODUCTOS", _
                "CODPRODUCTO", _
                Me.TextBox1.Tag, _
                EmpCodigo, True)

            ' Remembered so that the next CargarGrilla selects this product's row after a save.
            codProductoSiguiente = Me.TextBox1.Tag

        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub


    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
End Namespace
