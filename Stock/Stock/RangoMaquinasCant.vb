' Collects paired from/to codes for the CLIENTES, ZONA, CIUDAD, TIPOCLIENTE, TIPOLISTA, VENDEDOR,
' COBRADOR and RUBROCLIENTE tables plus two dates, and on cmdMostrar builds a report and shows it
' maximized in a VerInformes viewer. Each code box filters keystrokes against StringCadena, opens
' a table lookup on '*', and moves focus on Enter and on the up/down arrows. On Validated, each
' box passes itself and its description label to funcion.descripcion_rango and shows the result.
' cmdMostrar runs Validaciones, then ArmarCondicion fills the shared condicion field with SQL for
' the city and seller ranges, and infRangoMaquinasCant hands condicion, the label texts and the
' dates to the report data source. Window state and two gradient colours are read from ElriVo.xml
' next to the assembly when the form loads and written back when it closes.
Imports System.Xml
Namespace Stock
Partial Public Class RangoMaquinasCant
    ''' <summary>
    ''' Texto creates both tables fresh, each with the table name ZONA, when the form loads.
    ''' </summary>
    Dim dtZona, DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim SentSucursal As SentSucursal.Sucursal = New SentSucursal.Sucursal()
    Dim SentCliente As SentClientes.Clientes = New SentClientes.Clientes()
    Dim i, tipo As Integer
    ''' <summary>
    ''' ArmarCondicion rebuilds condicion before every report, and infRangoMaquinasCant sets orden
    ''' to empty, so neither value carries over from one run to the next.
    ''' </summary>
    Dim condicion, orden As String
    ''' <summary>
    ''' These fields hold the Color.Name text of the two pickers, and _Closing writes them into the
    ''' Color1 and Color2 entries of ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Only the bottom-right picker is wired here. Closing reads both pickers again before saving,
    ''' so the saved names are the current ones. Refresh repaints with the new colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged

        Me.Refresh()
        ' Color.Name gives the name of a known colour, or the ARGB value in hex for a colour built
        ' from numbers.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()


    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient that runs from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right. The base OnPaintBackground is not
    ''' called, so this gradient replaces the default background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim currentBrush As Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as with a
            ' minimized window. The empty Catch drops that error, so nothing is painted.
            currentBrush = New System.Drawing.Drawing2D.LinearGradientBrush _
            (Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(currentBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing when its constructor threw, and this check keeps Dispose
            ' from running on no object. Otherwise each paint releases the brush it created.
            If (Not currentBrush Is Nothing) Then
                currentBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Refresh invalidates the whole form on each resize, so the gradient is rebuilt for the new
    ''' ClientRectangle and does not stay on the old size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Entries are add elements under
    ''' configuration/Usuario, each with key and value attributes. The key equal to the form Name
    ''' holds "1" for maximized, and anything else means normal. Name+"Color1" and Name+"Color2"
    ''' hold colour names for the two pickers. A missing file throws from Load. A missing Usuario
    ''' element, or an add without key or value, throws inside the loop.
    ''' </summary>
    Private Sub Configuraciones()

        ' The path comes from the directory of the executing assembly, not the working directory,
        ' so ElriVo.xml must sit beside the assembly.
        Dim A As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim s As String = A.Location

        Dim d As String
        d = s
        d = System.IO.Path.GetDirectoryName(s)

        Dim Arq As System.IO.FileInfo = New System.IO.FileInfo(d & "\ElriVo.xml")
        Dim cNodo As XmlDocument = New XmlDocument
        cNodo.Load(Arq.FullName)
        Dim NodoEmpr As XmlNode
        ' The XmlNode indexer returns the first child element with each name, and For Each walks
        ' the children of Usuario. The Name = "add" test skips comments and text nodes, whose
        ' names begin with '#'.
        For Each NodoEmpr In cNodo("configuration")("Usuario")
            If NodoEmpr.Name = "add" Then
                ' The three key tests are separate Ifs, so each add is checked against all three
                ' keys. If the same key appears twice, the later entry wins.
                If NodoEmpr.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If NodoEmpr.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If NodoEmpr.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    ' For a colour to survive closing and reopening the form, the name written by
                    ' _Closing has to come back through AColor as the same colour.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(NodoEmpr.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If NodoEmpr.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(NodoEmpr.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next NodoEmpr

    End Sub
    ''' <summary>
    ''' Works like Configuraciones on the same file and keys, but it writes the values instead of
    ''' reading them and then saves the whole document. Only add entries that already exist are
    ''' updated. A key missing from the file is not created, so that setting is not stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim A As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim s As String = A.Location

        Dim d As String
        d = s
        d = System.IO.Path.GetDirectoryName(s)

        Dim Arq As System.IO.FileInfo = New System.IO.FileInfo(d & "\ElriVo.xml")
        Dim cNodo As XmlDocument = New XmlDocument
        cNodo.Load(Arq.FullName)
        Dim NodoEmpr As Xml.XmlNode
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
        ' This uses the same traversal as Configuraciones, so the XML needs the same shape. A
        ' missing Usuario element, or an add without key or value, throws before Save runs, and
        ' the file then stays unchanged.
        For Each NodoEmpr In cNodo("configuration")("Usuario")
            If NodoEmpr.Name = "add" Then
                If NodoEmpr.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Maximized saves "1", while Normal and Minimized both save "0", so a form
                    ' closed while minimized reopens as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodoEmpr.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoEmpr.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NodoEmpr.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    NodoEmpr.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodoEmpr.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    NodoEmpr.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next NodoEmpr
        ' Save overwrites ElriVo.xml in place. Entries for other forms are kept, because the whole
        ' document was loaded and only the matching values were changed.
        cNodo.Save(Arq.FullName)
    End Sub


    ''' <summary>
    ''' Texto attaches this with AddHandler, not Handles. Character code 27 is Escape, which closes
    ''' the form and so runs _Closing. The form's KeyPress only fires for keys typed into child
    ''' controls when KeyPreview is True.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears every code box and description label in from/to pairs, resets both dates and the
    ''' default option buttons, and puts focus on a city box.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = "" : TextBox2.Text = ""
        Label6.Text = "" : Label10.Text = ""
        TextBox4.Text = "" : TextBox3.Text = ""
        Label8.Text = "" : Label7.Text = ""
        TextBox6.Text = "" : TextBox5.Text = ""
        Label13.Text = "" : Label12.Text = ""
        TextBox8.Text = "" : TextBox7.Text = ""
        Label19.Text = "" : Label18.Text = ""
        TextBox10.Text = "" : TextBox9.Text = ""
        Label21.Text = "" : Label24.Text = ""
        TextBox11.Text = "" : TextBox12.Text = ""
        Label27.Text = "" : Label28.Text = ""
        TextBox13.Text = "" : TextBox14.Text = ""
        Label29.Text = "" : Label30.Text = ""
        TextBox15.Text = "" : TextBox16.Text = ""
        Label31.Text = "" : Label32.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()

        ' FlatRadioButton1 has the Total caption. The report branch depends only on
        ' FlatRadioButton9, so the Total report runs whenever that button is unchecked.
        FlatRadioButton1.Checked = True
        FlatRadioButton4.Checked = True
        ' Focus goes to TextBox15, the first CIUDAD box, not to TextBox1.
        TextBox15.Focus()
    End Sub
    ''' <summary>
    ''' Creates the two ZONA tables, sets captions, button texts and tooltips in code, and attaches
    ''' Salir to the form's KeyPress. It runs once from _Load, and a second call would attach Salir
    ''' a second time.
    ''' </summary>
    Private Sub Texto()

        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")

        Label34.Text = "Desde Zona"
        Label33.Text = "Hasta Zona"
        Label11.Text = "Desde Rendicion"
        Label9.Text = "Hasta Rendicion"

        FlatRadioButton9.Text = "Zona"
        FlatRadioButton1.Text = "Total"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters. Texto sets up the tables, captions and the Escape handler, then Limpiar
    ''' sets the empty state and focus, then AsignarEventos receives the form. Configuraciones runs
    ''' last, so the saved window state and colours replace the designer values.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Limpiar()

        Call AsignarEventos(Me)
        Me.Configuraciones()
    End Sub

    ''' <summary>
    ''' Validaciones can only block on the client range. ArmarCondicion must run before
    ''' infRangoMaquinasCant, because the report call reads the condicion field that ArmarCondicion
    ''' fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infRangoMaquinasCant()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Every code box follows this pattern. A character not found in StringCadena becomes 0 and is
    ''' then marked Handled. Enter (13) moves focus only when StringCadena contains it. '*' (42)
    ''' opens the lookup only if StringCadena also contains '*', because a rejected character is
    ''' already 0 by the time it is tested. Changing Keyascii does not change e.KeyChar; only
    ''' Handled suppresses the key.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox2.Focus()
        End If
        If Keyascii = 42 Then
            ' Buscar_Tabla gets the table, description column, key column, number column, a title
            ' and extra column/caption pairs. Afterwards Campo_clave_tablas is read, and 0 counts
            ' as no row picked.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not (Campo_clave_tablas = 0) Then
                ' The key goes into Tag and the visible number into Text. For clients, the label
                ' is rebuilt as trimmed APELLIDO, a space and trimmed NOMBRE by a second query on
                ' CODCLIENTE, while the other boxes take Campo_descripcion_tablas directly.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            ' '*' is always swallowed, whether or not a row was chosen, so it never lands in the
            ' box.
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the client 'to' box, and Enter continues to TextBox13, the first ZONA box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox13.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' ZONA lookup. The label takes Campo_descripcion_tablas as it is, and Enter goes to TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox14.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter from the second ZONA box goes to TextBox15, the first CIUDAD box.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox15.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The two CIUDAD boxes feed the C.NUMCIUDAD bounds in ArmarCondicion, and Enter goes to
    ''' TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox16.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter goes to TextBox6, the first VENDEDOR box, while the Down arrow from this box goes to
    ''' TextBox4.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox6.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TIPOCLIENTE pair. Enter runs from TextBox4 to TextBox3 and then to TextBox11.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox3.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox11.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TIPOLISTA pair. Enter runs from TextBox11 to TextBox12 and then to TextBox6.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox12.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox6.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The VENDEDOR pair feeds the VE.NUMVENDEDOR bounds in ArmarCondicion. Enter runs to TextBox5,
    ''' and from there to cmdMostrar.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox5.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then cmdMostrar.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub



    ''' <summary>
    ''' COBRADOR pair. Enter runs TextBox8, TextBox7, TextBox10, TextBox9, Fecha1, Fecha2 and then
    ''' cmdMostrar.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox7.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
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
            If Keyascii = 13 Then TextBox10.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The date boxes skip the StringCadena filter, so every character reaches the control. '*'
    ''' passes Fecha1.Mensaje to Mensaje, and the '*' itself is not marked Handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then Fecha2.Focus()
        If Keyascii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then cmdMostrar.Focus()
        If Keyascii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' KeyCode 38 is Keys.Up and 40 is Keys.Down. Marking the event Handled stops the control from
    ''' also acting on the arrow. Up from TextBox1 wraps round to Fecha2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                Fecha2.Focus()
                e.Handled = True
            Case 40
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox1.Focus()
                e.Handled = True
            Case 40
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox2.Focus()
                e.Handled = True
            Case 40
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox13.Focus()
                e.Handled = True
            Case 40
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox14.Focus()
                e.Handled = True
            Case 40
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox15.Focus()
                e.Handled = True
            Case 40
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox16.Focus()
                e.Handled = True
            Case 40
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox4.Focus()
                e.Handled = True
            Case 40
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox3.Focus()
                e.Handled = True
            Case 40
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox11.Focus()
                e.Handled = True
            Case 40
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox6 goes to TextBox11, and Down from TextBox5 goes back to TextBox15. The arrow
    ''' order forms its own chain, separate from the Enter order.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox11.Focus()
                e.Handled = True
            Case 40
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox6.Focus()
                e.Handled = True
            Case 40
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox8 goes to TextBox5.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox5.Focus()
                e.Handled = True
            Case 40
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox8.Focus()
                e.Handled = True
            Case 40
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from Fecha1 goes to TextBox9, the last RUBROCLIENTE box. Down goes to Fecha2, whose Down
    ''' arrow wraps to TextBox1.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
                e.Handled = True
            Case 40
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                Fecha1.Focus()
                e.Handled = True
            Case 40
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Runs after the box passes validation as focus leaves it. funcion.descripcion_rango receives
    ''' the box, its label, the number column, the table, the description expression and EmpCodigo,
    ''' and Mensaje receives whatever it returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo))
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        ' The ZONA boxes use NUMZONA and DESZONA, the same number and description columns the '*'
        ' lookup passes to Buscar_Tabla.
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The date boxes report through their own Mensaje property instead of a table lookup.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Only the client pair is checked, and the codes are compared as text, character by character.
    ''' For example, from "9" to "10" is rejected because "1" sorts before "9", while "09" to "10"
    ''' passes. Any other pair, or a single filled client box, passes.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                ' Focus returns to the 'to' box so the user can correct the upper bound.
                TextBox2.Focus()
                Return (False)
            End If
        End If
        Return (True)
    End Function
    ''' <summary>
    ''' Builds condicion from the city and seller pairs only, and every piece begins with AND.
    ''' Quotes are doubled before the text goes inside SQL literals. For example, "01" and "05" give
    ''' AND C.NUMCIUDAD &gt;= '01' AND C.NUMCIUDAD &lt;= '05', and a lone 'to' of O'K gives AND
    ''' C.NUMCIUDAD &lt;= 'O''K'. The other ranges reach the report as label texts instead.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        ' The three tests cover both filled, only from and only to. They exclude each other, so
        ' each pair adds at most one piece, and an empty pair adds nothing.
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion + "AND C.NUMCIUDAD >= '" & TextBox15.Text.Replace("'", "''") + "' AND C.NUMCIUDAD <= '" & TextBox16.Text.Replace("'", "''") + "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion + "AND C.NUMCIUDAD >= '" & TextBox15.Text.Replace("'", "''") + "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion + "AND C.NUMCIUDAD <= '" & TextBox16.Text.Replace("'", "''") + "' "
        End If



        ' The seller bounds use the VE alias, with TextBox6 as the lower bound and TextBox5 as the
        ' upper.
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion + "AND VE.NUMVENDEDOR >= '" & TextBox6.Text.Replace("'", "''") + "' AND VE.NUMVENDEDOR <= '" & TextBox5.Text.Replace("'", "''") + "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion + "AND VE.NUMVENDEDOR >= '" & TextBox6.Text.Replace("'", "''") + "'"
        End If
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion + "AND VE.NUMVENDEDOR <= '" & TextBox5.Text.Replace("'", "''") + "' "
        End If
    End Sub
    ''' <summary>
    ''' FlatRadioButton9 chooses both the report class and the data method. When it is checked, the
    ''' Agrupado report gets informe.infRangoMaquinasCant; otherwise the Agru1 report gets
    ''' infRangoMaquinasCantTotal. The two tests must stay in step so each report class gets its
    ''' matching data call.
    ''' </summary>
    Private Sub infRangoMaquinasCant()
        Ver = New VerInformes
        If FlatRadioButton9.Checked = True Then
            reporte = New Reportes.infRangoMaquinasCantAgrupado()
        Else
            reporte = New Reportes.infRangoMaquinasCantAgru1()
        End If

        orden = ""

        If FlatRadioButton9.Checked = True Then
            ' The calls receive description labels, not the typed codes, in this order: the
            ' client, seller, COBRADOR and TIPOCLIENTE pairs, both dates as FechaCadena, then the
            ' ZONA, RUBROCLIENTE and TIPOLISTA pairs. After those come 0, condicion, the empty
            ' orden, 0 and tipo.
            reporte.SetDataSource(informe.infRangoMaquinasCant(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo))
        Else
            reporte.SetDataSource(informe.infRangoMaquinasCantTotal(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo))
        End If

        ' The group tree is hidden and the viewer opens with Show, which does not wait. This form
        ' stays usable, and each click creates another VerInformes.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' In the RUBROCLIENTE pair, TextBox10 goes with Label24 and TextBox9 with Label21.
    ''' infRangoMaquinasCant passes Label24 before Label21.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' Enter goes to TextBox9, and from there to Fecha1.
            If Keyascii = 13 Then TextBox9.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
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
            If Keyascii = 13 Then Fecha1.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox10.Focus()
                e.Handled = True
            Case 40
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox10 returns to TextBox7, the second COBRADOR box.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                TextBox7.Focus()
                e.Handled = True
            Case 40
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Selecting all the text on focus lets new typing replace the existing code in these five
    ''' boxes. The Length test skips empty boxes.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox5.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus, TextBox6.GotFocus
        Dim caja As TextBox = CType(sender, TextBox)
        If caja.Text.Length > 0 Then
            caja.SelectAll()
        End If
    End Sub

    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        ' SelectionStart is read through late binding on sender and kept as a String, and Select
        ' Case compares it with 2 and 5. When the caret reaches 2, characters 3 and 4 are
        ' selected; when it reaches 5, characters 6 to 9 are selected. Typing then overwrites the
        ' next group and steps over the character at positions 2 and 5.
        Dim indice As String = sender.SelectionStart
        Select Case indice
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' Entering either date box selects its first two characters. Together with
        ' Fecha_TextChanged, typing then steps through groups of 2, 2 and 4 characters.
        sender.Select(0, 2)
    End Sub
End Class
End Namespace
