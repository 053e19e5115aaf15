' Gathers report filters on a Windows Forms screen, turns part of them into an SQL condition
' string, and opens the infDevolucionesEmitidas2 report in a VerInformes window. On load, Texto
' sets the captions and hooks Esc, Limpiar sets the defaults, AsignarEventos runs on the form, and
' Configuraciones applies the settings saved by _Closing. Each code box follows one pattern.
' KeyPress filters characters against StringCadena, moves focus on Enter and opens a Buscar_Tabla
' lookup on '*'. Up and Down walk a fixed focus chain, and Validated shows the message from
' funcion.descripcion_rango. Mostrar runs Validaciones, then ArmarCondicion fills the condicion
' field that infRangoFacPendientes passes to SentInformes.Informes.
Imports System.Math
Imports Funcion.Funcion
Imports System.Xml
Imports System.IO
Imports System.Data
Imports System.Drawing.Drawing2D
Namespace Stock
''' <summary>
''' This is the filter form for the list of issued credit notes. It takes a date range, a collector
''' range and a city, and opens the report in VerInformes. The window state and the gradient colours
''' are read from ElriVo.xml and written back to it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), System.Diagnostics.DebuggerNonUserCode()> _
Partial Public Class DevolucionesEmitidas
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Cached manager shared by all instances; it stays Nothing until the ResourceManager property
    ''' is first read, which creates it once.
    ''' </summary>
    Private Shared resourceMan As System.Resources.ResourceManager
    ''' <summary>
    ''' Culture handed to every resource lookup; while it is Nothing the ResourceManager falls back
    ''' to the current UI culture.
    ''' </summary>
    Private Shared resourceCulture As System.Globalization.CultureInfo
    Private SentSucursal As New SentSucursal.Sucursal
    Private SentCliente As New SentClientes.Clientes
    ''' <summary>
    ''' Both tables are created empty in Texto each time the form loads.
    ''' </summary>
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    Private tipo As Integer
    ''' <summary>
    ''' SQL fragment rebuilt by ArmarCondicion and read by infRangoFacPendientes. Each clause begins
    ''' with "AND " and ends with a space so clauses can be joined directly, and it stays empty when
    ''' no filter applies.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Cleared to an empty string before each report is built.
    ''' </summary>
    Private orden As String
    ''' <summary>
    ''' Colour names taken from Color.Name, stored as text so _Closing can write them into the value
    ''' attributes of ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
        Get
            ' ReferenceEquals tests for a missing instance without going through any equality
            ' operator, so the manager is built only on first use.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the embedded resources compiled into this assembly, or
                ' GetObject fails with a missing-manifest-resource error.
                Dim temp As System.Resources.ResourceManager = New System.Resources.ResourceManager("Stock.DevolucionesEmitidas", GetType(DevolucionesEmitidas).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As System.Globalization.CultureInfo
        Get
            ' Returns Nothing until a caller sets a culture, and lookups then use the current UI
            ' culture.
            Return resourceCulture
        End Get
        Set(ByVal value As System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property Tool1_TrayLocation() As System.Drawing.Point
        Get
            ' Looks up the point under its dotted resource key using the chosen culture. An entry
            ' that is absent returns Nothing, which CType turns into Point (0,0).
            Dim obj As Object = ResourceManager.GetObject("Tool1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent has to run before Load, because the handlers and Limpiar use the
    ''' controls it creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only a change of BottomRightColor runs this handler. Both names are captured here, and
    ''' again in _Closing, so that _Closing can write them back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground draws the gradient with the new colour.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient that runs from TopLeftColor in the
    ''' top-left corner to BottomRightColor in the bottom-right corner, across the whole client
    ''' area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brochaFondo As Brush = Nothing
        ' The brush cannot be built from an empty rectangle, for example when the client area has
        ' zero width or height. The empty Catch skips painting for that frame instead of throwing
        ' out of the paint cycle.
        Try
            brochaFondo = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brochaFondo, ClientRectangle)
        Catch
        Finally
            ' The constructor may have failed, leaving the variable Nothing, so the brush is
            ' disposed only when it exists. The GDI+ brush is released on every paint.
            If Not brochaFondo Is Nothing Then
                brochaFondo.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is scaled to the full client rectangle, so any size change alters every
        ' pixel. A full repaint keeps newly exposed strips from showing a gradient that does not
        ' match the rest.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and scans the add elements under
    ''' configuration/Usuario. For a form named DevolucionesEmitidas, the keys checked are
    ''' DevolucionesEmitidas, DevolucionesEmitidasColor1 and DevolucionesEmitidasColor2. A missing
    ''' file throws from Load, and a missing configuration or Usuario element makes the indexer
    ''' return Nothing and fail.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ubicacion = Ensamblado.Location
        Dim RutaAplicacion As String = Ubicacion
        ' The path is built from the assembly location, not the working directory, so the XML has
        ' to sit beside the executable.
        Dim originalDirectory As String = Path.GetDirectoryName(Ubicacion)
        Dim fileIn As System.IO.FileInfo = New System.IO.FileInfo(originalDirectory + "\ElriVo.xml")
        Dim m_xmld As XmlDocument
        Dim m_nodelist As XmlNodeList
        Dim m_node As XmlNode
        'crear objeto XML
        m_xmld = New XmlDocument()
        'cargamos el archivo
        m_xmld.Load(fileIn.FullName)
        'obtiene el nodo principal
        m_nodelist = m_xmld("configuration")("Usuario").ChildNodes
        ' Child nodes with any other name, such as comment nodes (#comment), are skipped. An add
        ' element with no key or value attribute would make GetNamedItem return Nothing and throw.
        For Each m_node In m_nodelist
            If m_node.Name = "add" Then
                If m_node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes; any other value, including an empty one,
                    ' gives Normal.
                    If m_node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If m_node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.FromName accepts known colour names such as those written by _Closing.
                    ' An unknown name gives a colour that is not a known colour.
                    Me.TopLeftColor.Color = Color.FromName(m_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If m_node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(m_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the same file, overwrites the value attribute of the
    ''' three matching keys and saves the file in place. Keys that are not already present are not
    ''' added, so settings for a form with no entries are never stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ubicacion = Ensamblado.Location
        Dim RutaAplicacion As String = Ubicacion
        Dim originalDirectory As String = Path.GetDirectoryName(Ubicacion)
        Dim fileIn As System.IO.FileInfo = New System.IO.FileInfo(originalDirectory + "\ElriVo.xml")
        Dim m_xmld As XmlDocument
        Dim m_nodelist As XmlNodeList
        Dim m_node As XmlNode
        'crear objeto XML
        m_xmld = New XmlDocument()
        'cargamos el archivo
        m_xmld.Load(fileIn.FullName)
        'obtiene el nodo principal
        m_nodelist = m_xmld("configuration")("Usuario").ChildNodes
        ' Both names are captured here, so the saved values reflect the current colours even if
        ' ColorChanged never fired.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
        For Each m_node In m_nodelist
            If m_node.Name = "add" Then
                If m_node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized window writes "0", the same as Normal, so it reopens in the
                    ' Normal state next time.
                    If Me.WindowState = FormWindowState.Maximized Then
                        m_node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        m_node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If m_node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    m_node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If m_node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    ' The save that follows rewrites the whole file, including nodes this loop did
                    ' not touch.
                    m_node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        'Aplicar cambios al documento, reemplazar el original
        m_xmld.Save(fileIn.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form on Esc (ASCII 27). It is attached to the form's KeyPress in Texto, and a
    ''' form receives keys typed into its child controls only when KeyPreview is on.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Puts the screen back to its starting state: empty code boxes and description labels,
    ''' RadioButton1 selected, both dates set to today and focus on Fecha1.
    ''' </summary>
    Private Sub Limpiar()

        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label6.Text = ""
        Me.Label10.Text = ""

        Me.TextBox4.Text = ""
        Me.TextBox3.Text = ""
        Me.Label8.Text = ""
        Me.Label7.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox5.Text = ""
        Me.Label13.Text = ""
        Me.Label12.Text = ""

        Me.TextBox8.Text = ""
        Me.TextBox7.Text = ""
        Me.Label19.Text = ""
        Me.Label18.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox9.Text = ""
        Me.Label21.Text = ""
        Me.Label24.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox12.Text = ""
        Me.Label27.Text = ""
        Me.Label28.Text = ""
        Me.TextBox13.Text = ""
        Me.TextBox14.Text = ""
        Me.Label29.Text = ""
        Me.Label30.Text = ""

        Me.TextBox15.Text = ""
        Me.TextBox16.Text = ""
        Me.Label31.Text = ""
        Me.Label32.Text = ""

        ' With RadioButton1 selected, ArmarCondicion adds the date clauses by default.
        Me.RadioButton1.Checked = True
        ' ResetText clears any partial entry before the date is written back.
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        ' The short date follows the current culture's format, so both date controls must accept
        ' that layout.
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString

        Me.FlatRadioButton9.Checked = True
        Me.FlatRadioButton4.Checked = True
        Me.Fecha1.Focus()
    End Sub

#End Region

    ''' <summary>
    ''' Sets captions and tooltips, creates the two tables, and attaches Salir to the form's
    ''' KeyPress.
    ''' </summary>
    Private Sub Texto()
        'DECLARA UN NUEVO OBJETO DATATABLE
        dtZona = New DataTable("ZONA")
        'DECLARA UN NUEVO OBJETO DATATABLE
        DtZona2 = New DataTable("ZONA")

        Me.Label17.Text = "Desde Zona"
        Me.Label15.Text = "Hasta Zona"
        Me.Label5.Text = "Desde Fecha"
        Me.Label23.Text = "Hasta Fecha"
        Me.RadioButton1.Text = "Fecha Vencimiento"
        Me.RadioButton2.Text = "Fecha Movimiento"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' AddHandler adds one more subscription on every call, so Texto must run once per form, as
        ' _Load does.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' The order matters. Captions and defaults come first, and Configuraciones runs last so the
    ''' saved window state and colours override the designer values.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()

        AsignarEventos(Me)

        Configuraciones()
        Fecha1.Focus()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion must run before infRangoFacPendientes, because the report reads the
        ' condicion field it fills. Nothing is built when Validaciones returns False.
        If Validaciones() Then
            ArmarCondicion()
            infRangoFacPendientes()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' City code box. A character not found in StringCadena becomes 0 and is swallowed. '*' (42)
    ''' therefore opens the lookup only if StringCadena contains '*', and Enter (13) moves focus
    ''' only if it contains carriage return.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                cmdMostrar.Focus()
            End If
        End If
        ' After a lookup, a nonzero Campo_clave_tablas means a row was picked. Its key goes to
        ' Tag, its number to Text and its description to the label, and the '*' itself is
        ' swallowed.
        If KeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona Imp", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' Unlike the other boxes, the label text is fetched again with Descripcion_Tabla
                ' using the chosen key rather than read from Campo_descripcion_tablas.
                Label6.Text = funcion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Client box, using the same pattern. Enter moves focus to TextBox13.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox13.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' This lookup also fills the later argument slots, as name/caption pairs, that the
            ' other lookups leave empty.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", _
                "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                ' Builds the description from the trimmed APELLIDO and NOMBRE, with a space
                ' between. TextBox2_Validated uses the same expression.
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' First zone box: Enter goes to TextBox14, and '*' searches ZONA.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox14.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Second zone box: Enter goes to TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' First city box of the second pair: Enter goes to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox16.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Second city box: Enter goes to TextBox4.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' First client-type box: Enter goes to TextBox3, and '*' searches TIPOCLIENTE.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Second client-type box: Enter goes to TextBox11.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox11.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' First price-list box: Enter goes to TextBox12, and '*' searches TIPOLISTA.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Second price-list box: Enter goes to TextBox6.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' First seller box: Enter goes to TextBox5, and '*' searches VENDEDOR.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Second seller box: Enter goes to TextBox8, the start of the collector range.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower collector bound. Enter goes to TextBox7, and '*' searches COBRADOR.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper collector bound. Enter goes to TextBox1.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date box with no character filter. Enter goes to Fecha2, and '*' shows the message exposed
    ''' by the date control's Mensaje property.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Enter goes from the end date to the lower collector bound.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            Me.TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Up and Down walk a loop: Fecha1, Fecha2, TextBox8, TextBox7, TextBox1 and back to Fecha1.
    ''' Setting Handled keeps the arrow from being processed further by the box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down follow the same chain that Enter uses among the other code boxes.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Up from the lower collector bound goes back to the end date, closing the loop with Fecha2's
    ''' Down.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Up jumps to TextBox7, so the arrows cycle through the date and collector fields.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Once the box has validated, it hands the box, its label, the number column, the table, the
    ''' description expression and EmpCodigo to funcion.descripcion_rango. Whatever string comes
    ''' back is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label6, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox4, Me.Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox3, Me.Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox11, Me.Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox12, Me.Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox6, Me.Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox5, Me.Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox8, Me.Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox7, Me.Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox13, Me.Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox14, Me.Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox15, Me.Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox16, Me.Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Shows whatever message the date control reports after it validates.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
#Region "Funciones y procedimientos"
    ''' <summary>
    ''' Checks only the collector pair, and only when both bounds are filled. The comparison is on
    ''' text, not numbers, so an upper bound of "10" against a lower bound of "9" is rejected
    ''' because "10" sorts before "9".
    ''' </summary>
    Public Function Validaciones() As Boolean
        ' When one or both bounds are empty, the range is open on that side and no check is made.
        If Me.TextBox8.Text.Length <> 0 And Me.TextBox7.Text.Length <> 0 Then
            If Me.TextBox7.Text < Me.TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox7.Focus()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    Private Sub ArmarCondicion()
        ' Cleared first, so repeated clicks on Mostrar do not pile up clauses from earlier runs.
        condicion = ""
        ' Of the many boxes on the form, only the city box, the collector pair and the dates feed
        ' the condition.
        If Me.TextBox1.Text.Length <> 0 Then
            ' Replace doubles each single quote, so a typed O'B becomes the literal 'O''B' inside
            ' the quoted SQL value.
            condicion = condicion + "AND CU.NUMCIUDAD = '" & Replace(TextBox1.Text, "'", "''") & "' "
        End If
        ' The three If blocks cover both bounds, the lower bound only, and the upper bound only.
        ' For example, TextBox8 "3" with TextBox7 empty adds "AND CO.NUMCOBRADOR >= '3' ".
        If Me.TextBox8.Text.Length <> 0 And Me.TextBox7.Text.Length <> 0 Then
            condicion = condicion + "AND CO.NUMCOBRADOR >= '" & Replace(TextBox8.Text, "'", "''") & "' AND CO.NUMCOBRADOR <= '" & Replace(TextBox7.Text, "'", "''") & "' "
        End If
        If Me.TextBox8.Text.Length <> 0 And Me.TextBox7.Text.Length = 0 Then
            condicion = condicion + "AND CO.NUMCOBRADOR >= '" & Replace(TextBox8.Text, "'", "''") & "' "
        End If
        If Me.TextBox8.Text.Length = 0 And Me.TextBox7.Text.Length <> 0 Then
            condicion = condicion + "AND CO.NUMCOBRADOR <= '" & Replace(TextBox7.Text, "'", "''") & "' "
        End If

        ' Date clauses are added only while RadioButton1 is checked. With RadioButton2 checked, no
        ' date filter is applied.
        If Me.RadioButton1.Checked Then
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                ' The range runs from 00:00:00 on the first day to 23:59:59 on the last day, so
                ' both end days are included. How the server reads the date text depends on its
                ' date-format setting.
                condicion = condicion + "AND V.FECHADEVOLUCION  >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & " 00:00:00 ' AS DATETIME) AND CAST(V.FECHADEVOLUCION AS DATETIME) <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & " 23:59:59 ' AS DATETIME) "
            End If
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                condicion = condicion + "AND V.FECHADEVOLUCION >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & " 00:00:00 ' AS DATETIME) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                condicion = condicion + "AND V.FECHADEVOLUCION <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & " 23:59:59 ' AS DATETIME) "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a fresh viewer and report on every click and finds the DsBalance.xsd schema. It
    ''' fills the report through SentInformes.Informes and shows the viewer maximized and modeless,
    ''' so each click opens another window.
    ''' </summary>
    Private Sub infRangoFacPendientes()
        Ver = New VerInformes
        reporte = New Reportes.infDevolucionesEmitidas2
        Dim sist As New Global.Funcion.Sistema
        Dim ruta As String = sist.AppPath(False)
        Dim informes As SentInformes.Informes
        ' Substring throws when ruta is shorter than three characters. The Finally has no Catch,
        ' so that exception still reaches the caller.
        Try
            Dim terminacion As String = ruta.Substring(ruta.Length - 3, 3)
            ' When the application path ends in "bin", the last four characters ("\bin") are cut.
            ' For example, ...\Stock\bin becomes ...\Stock, and the schema is then looked for at
            ' ...\Stock\DsBalance.xsd.
            If terminacion = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
        Finally
        End Try
        ruta &= "\DsBalance.xsd"
        orden = ""
        informes = New SentInformes.Informes
        ' Passes condicion twice, along with the raw date strings and "number - description"
        ' captions for the collector bounds. For example, TextBox8 "3" and Label19 "NORTE " give
        ' "3 - NORTE", while empty boxes give " - ".
        reporte.SetDataSource(informes.InfDevolucionesEmitidas(ruta, EmpCodigo, EmpDescripcion, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, TextBox8.Text & " - " & Label19.Text.Trim, TextBox7.Text & " - " & Label18.Text.Trim, condicion))
        ' Hides the group tree panel of the report viewer before the report is attached.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Client-category boxes follow the same validation pattern against RUBROCLIENTE.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox10, Me.Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox9, Me.Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' First client-category box: Enter goes to TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Second client-category box: Enter goes to Fecha1.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down goes to Fecha1 and Up goes to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up from the first client-category box goes to TextBox7.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' For the city box and the two collector boxes, an existing value is fully selected on entry,
    ''' so typing replaces it instead of adding to it.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox7.GotFocus, TextBox8.GotFocus
        Dim temp As TextBox = DirectCast(sender, TextBox)
        If temp.Text.Length > 0 Then
            temp.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Moves the caret forward through a date typed as two characters, a separator, two characters,
    ''' a separator and four characters. When the caret reaches position 2, the next two-character
    ''' part (3 to 4) is selected. At position 5, the four-character part (6 to 9) is selected. The
    ''' calls are late-bound through sender.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged

        Dim campo As String
        ' The integer caret position is stored in a String, and Select Case converts it back to
        ' compare it with 2 and 5.
        campo = sender.SelectionStart

        Select Case campo
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select

    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus, Fecha1.GotFocus
        ' Selects the first two-character part on entry, so typing replaces it at once.
        sender.Select(0, 2)

    End Sub
End Class
End Namespace
