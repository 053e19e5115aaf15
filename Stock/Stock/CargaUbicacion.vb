' Maintains storage rack locations for one branch at a time: a branch code is picked by
' navigation, lookup or typing, and the grid lists that branch's locations by zone, line, module,
' level and place. dtCodigo is loaded once by VerificarDatos, and the navigation buttons move a
' BindingContext position over it. AsignarDataBinds then reads the branch code of the current row,
' fills the branch fields and reloads the grid through CargarGrilla into the shared table dt.
' GrabarUbicacion validates the six fields, rejects duplicates and inserts, while
' EliminarUbicacion refuses to delete a location that still has products. Load must run texto
' before VerificarDatos, because texto creates the DataTables that later calls clear. The form's
' gradient colours are read from and written back to an XML file beside the executing assembly.
Imports System.IO
Imports System.Math
Imports System.Reflection
Imports Funcion
Imports Funcion.Cadenas
Imports SentProducto
Imports SentProducto.Producto
Imports WinPopup.WinPopup
Imports Reportes.FormVistaPreliminar
Imports System.Xml
Namespace Stock
Partial Public Class CargaUbicacion
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Principal.AsignarEventos(Me)
        ' Limpiar only touches controls and the grid here; the DataTables it does not use are
        ' created later by texto during Load.
        Limpiar()
        ' Reads the saved gradient colours before the form is first painted.
        Configuraciones()
    End Sub

#End Region
#Region "DECLARACIONES"
    Dim sentProducto As New SentProducto.Producto
    Dim sentcadena As New Cadenas

    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo from the database. It starts True so the
    ''' first navigation loads, is reset to False after loading, and Cancelar sets it back to True
    ''' to force a fresh read.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Cached colour names of the two pickers; _Closing writes these, not the pickers, back to the
    ''' XML file, so each colour change must update them.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String
    Dim anterior_prioridad As String
    Dim actual_prioridad As String

    ''' <summary>
    ''' Branch rows the navigation buttons walk through; its CODSUCURSAL column supplies the branch
    ''' code in TextBox5.Tag.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Locations of the current branch as returned by CargarUbicacion; the grid, the mouse handler
    ''' and buscarGrilla all index into this same table.
    ''' </summary>
    Dim dt As DataTable

    Dim condicion_guardar As Boolean
    Dim estado_generacion As Integer
    Dim estadoUbicacion As Integer
    Dim canDecimales As Integer


    Private dtListaBuscar As DataTable
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String


    ''' <summary>
    ''' 1 after a grid row has been clicked and its values copied into the detail fields, 0
    ''' otherwise; TextBox1_Validated chooses between validating and only refreshing the barcode
    ''' text based on it.
    ''' </summary>
    Dim modificar As Integer = 0
    ''' <summary>
    ''' While this holds "SELECCIONE OPCION" (set in texto), TextBox6_Validated does not complain
    ''' about an empty zone; any choice handled in buscarGrilla sets it to "", which turns that
    ''' check on.
    ''' </summary>
    Dim marcaZona As String

#End Region
#Region "CONFIGURACIONES DE COLOR"

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Refresh the form's gradient
        Me.Refresh()
        ' Keeps the names current so that closing the form saves the colours the user last picked.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Manually paint the form's background using the 
        'colors that the user has picked
        Try
            ' Fills the whole client area with a diagonal gradient from the top-left picker colour
            ' to the bottom-right one. An empty client rectangle, as when the form is minimized,
            ' makes the brush constructor throw; the empty Catch then just skips painting.
            Using bkBrush As System.Drawing.Brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                    Me.ClientRectangle, TopLeftColor.Color, _
                    BottomRightColor.Color, _
                    System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(bkBrush, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The grid style is rebuilt on every resize and any failure is ignored, so a resize never
        ' stops the repaint below.
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        ' Forces a full repaint so the gradient is redrawn to the new client size rather than only
        ' in the newly exposed area.
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
    Dim asm As Assembly = Assembly.GetExecutingAssembly
    Dim path As String = asm.Location
    Dim bfile As String = path
    bfile = System.IO.Path.GetDirectoryName((path))

    ' The file sits in the same folder as the executing assembly; Load throws if it is missing,
    ' and nothing here catches that.
    Dim configfile As New System.IO.FileInfo(bfile + "\ElriVo.xml")

    Dim doc As New XmlDocument()
    doc.Load(configfile.FullName)

    Dim curNode As XmlNode

    ' Only "add" entries under configuration/Usuario are read, and a key matches only when it is
    ' the form's Name followed by Color1 or Color2. Keys that are absent leave the designer
    ' colours in place.
    For Each curNode In doc("configuration").Item("Usuario")
      If curNode.Name = "add" Then
        If curNode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
          ' Color.FromName gives an empty colour for a name it does not know rather than throwing.
          TopLeftColor.Color = Color.FromName(CType(curNode.Attributes.GetNamedItem("value").Value.ToString, String))
        End If
        If curNode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
          BottomRightColor.Color = Color.FromName(CType(curNode.Attributes.GetNamedItem("value").Value.ToString, String))
        End If
      End If
    Next
    ' Takes the names after loading, so the values saved on close match what is shown even if no
    ' picker is changed.
    color1 = TopLeftColor.Color.Name.ToString
    color2 = BottomRightColor.Color.Name.ToString
  End Sub

  ''' <summary>
  ''' Writes the cached colour names back to the same XML file on every close. Only entries that
  ''' already exist are updated; no new key is added when the form's entries are missing.
  ''' </summary>
  Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    Dim asm As Assembly = Assembly.GetExecutingAssembly
    Dim path As String = asm.Location
    Dim bfile As String = path
    bfile = System.IO.Path.GetDirectoryName((path))

    Dim configfile As New System.IO.FileInfo(bfile + "\ElriVo.xml")

    Dim doc As New XmlDocument()
    doc.Load(configfile.FullName)

    Dim curNode As XmlNode

    For Each curNode In doc("configuration").Item("Usuario")
      If curNode.Name = "add" Then
        If curNode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
          curNode.Attributes.GetNamedItem("value").Value = color1
        End If
        If curNode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
          curNode.Attributes.GetNamedItem("value").Value = color2
        End If
      End If
    Next
    ' Saving rewrites the whole document in place.
    doc.Save(configfile.FullName)
  End Sub

#End Region
#Region "LIMPIAR"
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape (code 27) closes the form; texto attaches this handler to the form's own
        ' KeyPress.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub
    Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub
    Sub VerificarDatos()
        ' Loads dtCodigo only once per reload request, so repeated navigation does not query the
        ' database each time.
        If CargarDatos = True Then
            ' Requires dtCodigo to exist already, which texto ensures by creating an empty table
            ' before Load calls this.
            dtCodigo.Rows.Clear()
            dtCodigo = sentProducto.DsRecorrerCodigoUbi(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox10.Tag = ""
        Label2.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label13.Text = ""
        Label20.Text = ""
        ' Marks that no grid row is being edited, so TextBox1_Validated takes its validating path.
        modificar = 0
        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()
    End Sub
    Sub texto()
        ' These empty tables exist only so the first Rows.Clear calls in VerificarDatos and
        ' AsignarDataBinds have an object to work on before real data replaces them.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")

        Label6.Text = "Sucursal"
        Label7.Text = "Zona"
        Label10.Text = "Nivel"
        Label12.Text = "Modulo"
        Label14.Text = "Linea"
        Label21.Text = "Lugar"
        ' The product code field and its labels stay hidden; TextBox1's handlers remain attached
        ' but the user cannot reach the field.
        Label1.Visible = False
        Label2.Visible = False
        TextBox1.Visible = False
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool.SetToolTip((cmdEliminar), "Elimina un registro")
        Tool.SetToolTip((cmdPrimero), "Se ubica en el primer registro")
        Tool.SetToolTip((cmdAnterior), "Se ubica en el registro anterior al actual")
        Tool.SetToolTip((cmdSiguiente), "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip((cmdUltimo), "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")
        dGPrecio.CaptionText = "Racks"
        Label6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label13.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        dtListaBuscar = New DataTable("LISTA")

        ComboBox1.Items.Clear()
        ' Loads the search column choices and selects the first, PRODUCTO; any failure leaves the
        ' combo empty without stopping the form.
        Try
            CargarCombobox1()
            ComboBox1.SelectedIndex = 0
        Catch ex As Exception
        End Try
        AddHandler KeyPress, AddressOf Salir
        marcaZona = "SELECCIONE OPCION"
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        ' The order matters: texto creates the tables, and VerificarDatos then loads the first
        ' branch and its grid.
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

    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub
    Public Sub Nuevo()
        Try
            ' Navigation and search stay disabled until Cancelar or a save calls HabilitarBotones
            ' again.
            DeshabilitarBotones()
            Limpiar()

            cmdbuscar.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    Public Sub Eliminar()

    End Sub
    ''' <summary>
    ''' Forces VerificarDatos to requery the branches, then rebinds the first one through
    ''' AsignarDataBinds.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub
    Public Sub Primero()
        VerificarDatos()
        ' Position is clamped by the CurrencyManager, so every jump lands on an existing row when
        ' the table has any.
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' At the first row this asks for position -1, which the CurrencyManager clamps to 0, so
        ' the record stays put and AsignarDataBinds simply reloads it.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        ' Past the last row the CurrencyManager keeps the last position: with 3 rows, moving on
        ' from position 2 stays on 2.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' With 3 rows this sets position 2; with none it asks for -1, which clamps to 0.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
#End Region

#Region "DATAS"
    Private Sub Buscar()
        ' Opens the lookup over branches that appear in UBICACIONESTADO for the current company,
        ' with zone, line, module and level as extra columns. The chosen branch code comes back in
        ' Campo_clave_tablas, and 0 means nothing was chosen.
        Buscar_Tabla_Ultimo(" UBICACIONESTADO UE " & vbCrLf & " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = UE.CODSUCURSAL ", " S.DESSUCURSAL", _
                            "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Racks en Sucursal", " UE.CODEMPRESA = ", , , _
                            " UE.ZONA", "Zona", _
                            "UE.LINEA", "Linea", "UE.MODULO", "Modulo", "UE.NIVEL", "Nivel")

        If Campo_clave_tablas <> 0 Then
            TextBox5.Tag = Campo_clave_tablas
            ' The branch code is passed before the number and name are filled in, because the grid
            ' reload inside AsignarDataBindsBuscar reads TextBox5.Tag and Text.
            AsignarDataBindsBuscar(Campo_clave_tablas)
            TextBox5.Tag = Campo_clave_tablas
            ' Number and name are read from SUCURSAL for the chosen code and the current company.
            TextBox5.Text = funcion.Descripcion_Tabla("RTRIM(NUMSUCURSAL)", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox5.Focus()
        End If
    End Sub

    Private Sub LimpiarDataBinds()
        TextBox5.DataBindings.Clear()
        Label13.DataBindings.Clear()
    End Sub
    Private Sub AsignarDataBinds()
        ' Any earlier bindings must be removed first, because a property can carry only one
        ' binding at a time.
        LimpiarDataBinds()

        ' Binding Tag to the current row of dtCodigo pushes that row's CODSUCURSAL into
        ' TextBox5.Tag, which the next line reads as the branch code.
        TextBox5.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUCURSAL"))

        dtDescripcion.Rows.Clear()
        ' Val turns the bound tag into a number; an empty tag gives 0.
        dtDescripcion = sentProducto.DsRecorrerDescripcionUbi(Val(TextBox5.Tag), EmpCodigo)
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        ' The bindings are dropped once their values are in the controls, so later code reads and
        ' edits TextBox5 and Label13 as plain values detached from the tables.
        LimpiarDataBinds()
        ' Reloads the grid for the branch now in TextBox5, clears the detail fields and makes the
        ' branch and zone fields editable again.
        CargarGrilla()
        LimpiarDetUbicacion()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' Same steps as AsignarDataBinds, but the branch code is given directly instead of coming from
    ''' the navigation position.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        LimpiarDataBinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentProducto.DsRecorrerDescripcionUbi(parametro_busqueda, EmpCodigo)
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        LimpiarDataBinds()
        CargarGrilla()
        LimpiarDetUbicacion()
        HabilitarBotonesDet()
    End Sub
#End Region
#Region "INICIO KEY PESS"
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' A character not found in StringCadena is dropped. Because Keyascii becomes 0, Enter (13)
        ' and the asterisk (42) only work when StringCadena contains them.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
        TextBox6.Focus()
            End If
        End If
        ' The asterisk opens the product lookup; the chosen key goes to Tag, the barcode to Text
        ' and the description to Label2, and the keystroke itself is suppressed.
        If Keyascii = 42 And TextBox1.ReadOnly = False Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", _
                         "CODIGOBARRA", "Buscar Productos", , , , "CODIGOORIGINAL", "Código Original", _
                         "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")

            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Entry fields chain on Enter in this order: branch, zone (TextBox6), line (TextBox9), module
    ''' (TextBox7), level (TextBox3), place (TextBox8); Enter in TextBox8 or TxtMoneda1 saves the
    ''' location.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
        If Keyascii = 13 Then
                TextBox6.Focus()
            End If
        End If
        ' The asterisk opens the branch lookup; when a branch is picked, its code, number and name
        ' replace the current ones, and TextBox5_Validated reloads the grid once focus leaves.
        If Keyascii = 42 And TextBox5.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", _
                         "NUMSUCURSAL", "Sucursal")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
        If Keyascii = 13 Then
                TextBox9.Focus()
            End If
            
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then

                TextBox7.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter here saves straight away through GrabarUbicacion, which still checks every required
    ''' field first.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                GrabarUbicacion()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
#Region "INICIO KEY DOWN"
    ''' <summary>
    ''' Arrow keys move focus through the fields as a ring, independent of the Enter chain.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the branch field goes to the search button rather than to the last field.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdbuscar.Focus()

            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
				TextBox5.Focus()

            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()

            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from TxtMoneda1 wraps back to the branch field.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
#End Region
#Region "VALIDATED"
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' With no grid row chosen, the typed barcode is validated against PRODUCTOS and the grid
        ' is reloaded for Val of the product's tag. The branch is then set back to SucCodigo, so
        ' the branch fields end on that branch whatever the reload showed.
        If modificar = 0 Then
			Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
			AsignarDataBindsBuscar(CType(Val(TextBox1.Tag), String))

            TextBox5.Tag = SucCodigo
            TextBox5.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CType(SucCodigo, String), EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CType(SucCodigo, String), EmpCodigo)

        Else
            ' While a grid row is being edited, only the barcode text is refreshed from the
            ' product key in Tag.
            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CType(Val(TextBox1.Tag), String), EmpCodigo)

        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Checks the typed branch number against SUCURSAL, then reloads the grid for whatever
        ' branch code the tag holds afterwards.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        AsignarDataBindsBuscar(CType(TextBox5.Tag, String))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' The zone is required only after buscarGrilla has cleared marcaZona; focus is sent back
        ' so the user stays on the field.
        If (TextBox6.Text = "") And (marcaZona <> "SELECCIONE OPCION") Then
            Mensaje("Favor Ingrese la Zona")

            TextBox6.Focus()
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text = "" Then
            Mensaje("Favor Ingrese el Módulo")

            TextBox7.Focus()
        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text = "" Then
            Mensaje("Favor Ingrese la Línea")

            TextBox9.Focus()
        End If
    End Sub
#End Region

#Region "UBICACION PRODUCTO"
    Private Sub CargarGrilla()
        ' The table is loaded before the visibility test, so dt always holds the current branch's
        ' rows, even when the grid is hidden.
        dt = sentProducto.CargarUbicacion(Val(TextBox5.Tag), CANDECIMALESIMPORTE, EmpCodigo)
        ' The grid is filled only when it is visible and a branch number is shown; otherwise the
        ' branch fields are reset to SucCodigo.
        If dGPrecio.Visible = True And TextBox5.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGPrecio.DataSource = dt
                ' Puts the current cell on the last row: with 5 locations rc is 4, so the cell at
                ' row 4, column 0 becomes current.
                Dim rc As Integer = dt.Rows.Count - 1
                Dim dc As New DataGridCell(rc, 0)
                dGPrecio.CurrentCell = dc
            Else
                ' With no locations the style and data are cleared so the grid shows no columns
                ' from an earlier branch.
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        Else
            TextBox5.Tag = SucCodigo
            TextBox5.Text = funcion.Descripcion_Tabla("RTRIM(NUMSUCURSAL)", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, EmpCodigo)
        End If
		' Focus always ends on the zone field, ready for a new location.
		TextBox6.Focus()
	End Sub
    Sub Grilla()
        ' The button only ever shows the grid; nothing here hides it again.
        If dGPrecio.Visible = True Then
            Exit Sub
        Else
            dGPrecio.Visible = True
        End If
    End Sub
    Private Sub DGStyle()
		Dim dgTableStyle As New DataGridTableStyle()
        ' The style applies only to a bound table whose TableName is RESULTADO.
        dgTableStyle.MappingName = "RESULTADO"
        dgTableStyle.AlternatingBackColor = Color.LightGray

		Dim dgTextBoxColumn As New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "CODUBICACION"
        dgTextBoxColumn.HeaderText = "CODUBICACION"
		' Width 0 hides CODUBICACION, but it still counts as column 0, which dGPrecio_MouseUp
		' reads as the location key.
		dgTextBoxColumn.Width = 0
		dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

        ' The column order fixes the indexes used elsewhere: 0 location key, 1 branch code, 2
        ' branch number, 3 barcode, 4 description, 5 zone, 6 line, 7 module, 8 level, 9 place.
        dgTextBoxColumn = New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "CODSUCURSAL"
        dgTextBoxColumn.HeaderText = ""
        dgTextBoxColumn.Width = 0
        dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

        dgTextBoxColumn = New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "NUMSUCURSAL"
        dgTextBoxColumn.HeaderText = "SUCURSAL"
        dgTextBoxColumn.Width = 80
        dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

		dgTextBoxColumn = New DataGridTextBoxColumn()
		dgTextBoxColumn.MappingName = "CODIGOBARRA"
		dgTextBoxColumn.HeaderText = "PRODUCTO"
		dgTextBoxColumn.Width = 100
		dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

        dgTextBoxColumn = New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "DESPRODUCTO"
        dgTextBoxColumn.HeaderText = "DESCRIPCION"
        dgTextBoxColumn.Width = 150
        dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

		dgTextBoxColumn = New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "ZONA"
        dgTextBoxColumn.HeaderText = "ZONA"
        dgTextBoxColumn.Width = 60
        dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

        dgTextBoxColumn = New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "LINEA"
        dgTextBoxColumn.HeaderText = "LINEA"
        dgTextBoxColumn.Width = 60
        dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

        dgTextBoxColumn = New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "MODULO"
        dgTextBoxColumn.HeaderText = "MODULO"
        dgTextBoxColumn.Width = 60
        dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

        dgTextBoxColumn = New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "NIVEL"
        dgTextBoxColumn.HeaderText = "NIVEL"
        dgTextBoxColumn.Width = 60
        dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

        dgTextBoxColumn = New DataGridTextBoxColumn()
        dgTextBoxColumn.MappingName = "LUGAR"
        dgTextBoxColumn.HeaderText = "LUGAR"
        dgTextBoxColumn.Width = 60
        dgTableStyle.GridColumnStyles.Add(dgTextBoxColumn)

        dgTableStyle.SelectionBackColor = Color.PaleGreen
        ' Clearing before adding avoids a duplicate-mapping error from the repeated calls made by
        ' resize and reload.
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(dgTableStyle)
        ' Edits happen in the text fields, not in the grid cells.
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Racks"
    End Sub
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            Dim i As Integer
            ' Keeps every row that the grid reports as selected in the selected state before the
            ' clicked row is handled.
            For i = 0 To dt.Rows.Count - 1
                If dGPrecio.IsSelected(i) = True Then
                    dGPrecio.Select(i)
                End If
            Next
            modificar = 0
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' A click on a header, caption or blank area gives row -1; Return still runs the
            ' Finally block, so focus moves to TxtMoneda1, but the two assignments after the Try
            ' are skipped.
            If hti.Row = -1 Then
                Return
            End If
            ' Indexes follow the column order set in DGStyle: 5 zone, 6 line, 7 module, 8 level, 9
            ' place, and 0 the hidden location key kept in TextBox10.Tag for deletion.
            TextBox6.Text = dGPrecio.Item(hti.Row, 5)
            TextBox9.Text = dGPrecio.Item(hti.Row, 6)
            TextBox7.Text = dGPrecio.Item(hti.Row, 7)
            TextBox3.Text = dGPrecio.Item(hti.Row, 8)
            TextBox8.Text = dGPrecio.Item(hti.Row, 9)
            TextBox10.Tag = dGPrecio.Item(hti.Row, 0)
            ' Marks that the detail fields now hold an existing row, which changes how
            ' TextBox1_Validated behaves.
            modificar = 1

            DecimalMoneda()
            dGPrecio.Select(hti.Row)

            cmdSiguiente.Enabled = True

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            TxtMoneda1.Focus()
        End Try
        ' Captures the values as shown right after the click; the TextChanged handlers keep
        ' TEXT_ACTUAL and actual_prioridad as their current counterparts.
        TEXT_ANTERIOR = TxtMoneda1.Text
        anterior_prioridad = TextBox7.Text
    End Sub

    Private Sub CargarCombobox1()
        ' These texts must match the Case labels in buscarGrilla, which maps each one to a column
        ' of dt.
        ComboBox1.Items.Add("PRODUCTO")
        ComboBox1.Items.Add("LINEA")
        ComboBox1.Items.Add("MODULO")
        ComboBox1.Items.Add("NIVEL")
        ComboBox1.Items.Add("LUGAR")
    End Sub

	Public Sub GrabarUbicacion()
		' Required fields are checked in entry order, and the first empty one gets the message and
		' the focus. Values are trimmed only for the check; the untrimmed text is what gets
		' stored.
		If TextBox5.Text.Trim = "" Then
			Mensaje("Ingrese una Sucursal")
			TextBox5.Focus()
			Exit Sub
		End If
		If TextBox6.Text.Trim = "" Then
			Mensaje("Ingrese una Zona")
			TextBox6.Focus()
			Exit Sub
		End If
		If TextBox9.Text.Trim = "" Then
			Mensaje("Ingrese una Línea")
			TextBox9.Focus()
			Exit Sub
		End If
		If TextBox7.Text.Trim = "" Then
			Mensaje("Ingrese un Módulo")
			TextBox7.Focus()
			Exit Sub
		End If

		If TextBox3.Text.Trim = "" Then
			Mensaje("Ingrese el Nivel")
			TextBox3.Focus()
			Exit Sub
        End If
        If TextBox8.Text.Trim = "" Then
            Mensaje("Ingrese el Lugar")
            TextBox8.Focus()
            Exit Sub
        End If

        ' Refuses a zone/line/module/level/place combination that already exists for this branch
        ' and company.
        If sentProducto.ExisteDetalleUbicacion(TextBox6.Text, TextBox9.Text, TextBox7.Text, _
        TextBox3.Text, TextBox8.Text, TextBox5.Tag, EmpCodigo) = True Then
            Mensaje("Esta ubicación ya está cargada")
            Exit Sub
        End If


        ' New locations are always inserted with state 0.
        estadoUbicacion = 0

        If sentProducto.InsertarUbicacion(TextBox6.Text, TextBox9.Text, TextBox7.Text, _
        TextBox3.Text, TextBox8.Text, estadoUbicacion, TextBox5.Tag, UsuCodigo, EmpCodigo) = True Then
            Mensaje("Se ha guardado correctamente la Ubicación")
            ' After a successful insert the grid is reloaded and the detail fields are cleared for
            ' the next location.
            CargarGrilla()
            NuevaUbicacion()
            HabilitarBotones()


        Else
            Mensaje("La Ubicación no se ha guardado")
        End If


    End Sub

    ''' <summary>
    ''' Clears only the location details and the search field; the branch in TextBox5 is kept, so
    ''' several locations can be entered in a row.
    ''' </summary>
    Public Sub LimpiarDetUbicacion()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label20.Text = ""
        TxtMoneda1.Text = ""
        TextBox10.Tag = ""
    End Sub

    Public Sub NuevaUbicacion()
        ' Does nothing while no branch is shown.
        If TextBox5.Text = "" Then Exit Sub
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        modificar = 0
        LimpiarDetUbicacion()
        TextBox6.Focus()
    End Sub

    Public Sub EliminarUbicacion()
        ' Deletion is blocked while any UBICACIONPRODUCTO row for this location has a nonzero
        ' product code. The location key comes from TextBox10.Tag, set by a grid click; an empty
        ' tag becomes 0 through Val.
        If funcion.Maximo("ISNULL(CODPRODUCTO,0)", "UBICACIONPRODUCTO WHERE CODUBICACION = " & Val(TextBox10.Tag) & " ") > 0 Then
            Mensaje("Esta Ubicación no se puede eliminar porque tiene productos cargados")
            Exit Sub
        Else
            ' The confirmation lists all five location parts so the user can see which rack is
            ' about to go; anything but Yes cancels.
            Dim resp1 As Integer = MsgBox("¿Está seguro de Eliminar la Ubicación de la Zona " & TextBox6.Text & ", Linea " & TextBox9.Text & ", Módulo " & TextBox7.Text & ", Nivel " & TextBox3.Text & ", Lugar " & TextBox8.Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Mantenimiento de Racks")
            If resp1 = MsgBoxResult.Yes Then
                If sentProducto.EliminarUbicacion(TextBox6.Text, TextBox9.Text, TextBox7.Text, _
                TextBox3.Text, TextBox8.Text, TextBox10.Tag, TextBox5.Tag, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("La Ubicación se ha eliminado correctamente")
                    CargarGrilla()
                    NuevaUbicacion()
                Else
                    Mensaje("La Ubicación no se ha eliminado")
                End If
            End If
        End If
    End Sub
#End Region

    Public Sub DecimalMoneda()
        ' A currency whose DECIMALES column is "0" gives whole amounts; any other value, including
        ' a lookup that does not return "0", gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox9.Tag), EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        ' The chosen count is applied to the amount field TxtMoneda1.
        TxtMoneda1.TxtMonedaDecimales = canDecimales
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

	Private Sub HabilitarBotonesDet()
		' Re-enables editing of the branch and zone fields and the two other amount fields, which
		' NuevaUbicacion and the lookups rely on being writable.
		TextBox5.ReadOnly = False
		TextBox6.ReadOnly = False
		TxtMoneda2.ReadOnly = False
		TxtMoneda3.ReadOnly = False
    End Sub

    Private Sub TxtMoneda1_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub

    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged
        actual_prioridad = TextBox7.Text
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' Enter searches the grid for the typed value in the column chosen in ComboBox1.
            If Keyascii = 13 Then
                buscarGrilla()
            End If
        End If
        ' The asterisk opens the product lookup and puts the barcode in TextBox4, so a PRODUCTO
        ' search can use it.
        If Keyascii = 42 And TextBox4.ReadOnly = False Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", _
                         "CODIGOBARRA", "Buscar Productos", , , , "CODIGOORIGINAL", "Código Original", _
                         "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")

            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub buscarGrilla()
        Dim i As Integer
        Dim codigo As String
        Dim cont = 0
        Dim codigoLugar As String
		' Maps the combo choice to a column of dt and clears marcaZona, which turns on the
		' required-zone check in TextBox6_Validated.
		Select Case ComboBox1.SelectedItem
			Case "PRODUCTO"
				codigoLugar = "CODIGOBARRA"
				marcaZona = ""
			Case "LINEA"
				codigoLugar = "LINEA"
				marcaZona = ""
			Case "MODULO"
				codigoLugar = "MODULO"
				marcaZona = ""
			Case "NIVEL"
				codigoLugar = "NIVEL"
				marcaZona = ""
			Case "LUGAR"
				codigoLugar = "LUGAR"
				marcaZona = ""
        End Select
		' Clears any earlier highlight so only the match found below ends up selected.
		If dt.Rows.Count > 0 Then
			For i = 1 To dt.Rows.Count
				dGPrecio.UnSelect(i - 1)
			Next
		End If
		If dt.Rows.Count > 0 Then
            For i = 1 To dt.Rows.Count
                ' Compares the trimmed cell value with the typed text exactly, and stops at the
                ' first matching row.
                codigo = Global.Funcion.Cadenas.AllTrim(dt.Rows(i - 1).Item(codigoLugar))
                If codigo = TextBox4.Text Then
                    cont = 1
                    Exit For
                End If
            Next
        End If
        If cont = 0 Then
            MsgBox("Dato ingresado inexistente")
        Else
            ' The loop counter is 1-based, so a match on the third row leaves i = 3 and selects
            ' grid row 2, with the current cell in column 1.
            Dim id As Integer = i
            Dim dc As New DataGridCell(id - 1, 1)
            dGPrecio.Select(id - 1)
            dGPrecio.CurrentCell = dc
        End If
        ' The search box is cleared whether or not a match was found.
        TextBox4.Text = ""
    End Sub

    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                ' Down from the place field goes to the line field (TextBox9).
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the place field, the last of the chain, saves the location.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                GrabarUbicacion()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
