' Drives a report filter form built around from/to boxes for the lookup tables CLIENTES, ZONA,
' CIUDAD, TIPOCLIENTE, TIPOLISTA, VENDEDOR, COBRADOR and RUBROCLIENTE, plus two pairs of date
' controls; the chosen limits are sent to informe.infRangoMaquinasClientes and the result opens in
' a Crystal Reports viewer. Each range box accepts only characters found in StringCadena, moves
' focus on Enter or the arrow keys, opens a Buscar_Tabla lookup on '*', and on Validated passes
' what funcion.descripcion_rango returns to Mensaje. cmdMostrar runs Validaciones, then
' ArmarCondicion fills the condicion and condicionFecha fields, then infRangoMaquinasCant reads
' them, so that order must hold. The window state and the two gradient colours painted as
' background are read from ElriVo.xml at Load and written back on Closing.
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Reflection
Imports System.Drawing.Drawing2D


Namespace Stock
Partial Public Class RangoMaquinasCliente
    Private SentSucursal As New SentSucursal.Sucursal
    Private SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer

    ''' <summary>
    ''' Passed as the last argument of informe.infRangoMaquinasClientes in infRangoMaquinasCant.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Filled by ArmarCondicion and read by infRangoMaquinasCant; both start empty on each run and
    ''' hold SQL fragments that begin with AND, so they only make sense appended after an existing
    ''' condition in the receiving query.
    ''' </summary>
    Dim condicion, condicionFecha As String
    ''' <summary>
    ''' Cleared to an empty string before every report, so no sort fragment is passed.
    ''' </summary>
    Dim orden As String

    ''' <summary>
    ''' Colour names of the two gradient corners, kept so _Closing can write them into ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
#Region "    Cuadro de Colores"
    ''' <summary>
    ''' Runs only when BottomRightColor changes. Color1 and Color2 are filled here and again in
    ''' _Closing, which writes them into the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        ' Forces a repaint so OnPaintBackground redraws the gradient with the new colour straight
        ' away.
        Refresh()
        ' The colour name is stored so Configuraciones can rebuild it with Funcion.AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
#End Region
#Region "       Pintar el FOND"
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient running from TopLeftColor in the
    ''' upper left to BottomRightColor in the lower right, covering the whole client area.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            ' A zero-width or zero-height ClientRectangle, as when the form is minimised, makes
            ' the LinearGradientBrush constructor throw; the empty Catch then skips painting
            ' instead of failing the paint.
            b = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
                 BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            ' b stays Nothing when the constructor throws, hence the check before Dispose; a new
            ' brush is created on every paint, so it must be released on every paint.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
#End Region
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched over ClientRectangle, so every size change needs a full
        ' repaint to stretch it again.
        Refresh()
    End Sub
    ''' <summary>
    ''' Loads the window state and gradient colours from ElriVo.xml in the folder of the executing
    ''' assembly. Only add nodes under configuration/Usuario are read, keyed by the form Name. The
    ''' bare Name holds "1" for maximised, and any other value means normal. Name &amp; "Color1" and
    ''' Name &amp; "Color2" hold colour names. A missing file or missing configuration/Usuario node
    ''' throws here, during Load, and every add node must carry both key and value attributes.
    ''' </summary>
    Private Sub Configuraciones()
        Dim xmlarc As [Assembly]
        Dim xmlruta As String
        ' The settings file is looked up beside the executing assembly, not in the working
        ' directory; GetDirectoryName returns the folder without a trailing separator, hence the
        ' leading backslash in the file name.
        xmlarc = Assembly.GetExecutingAssembly()
        xmlruta = xmlarc.Location
        Dim rutaExe As String
        rutaExe = xmlruta
        rutaExe = Path.GetDirectoryName(xmlruta)

        Dim archivo = New FileInfo(rutaExe & "\ElriVo.xml")
        Dim doc = New XmlDocument()
        'Cargamos el documento
        doc.Load(archivo.FullName)

        'recorremos todos el nodo raiz y buscamos el nodo que deseamos
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            ' Child nodes that are not elements, such as XML comments, carry names like #comment
            ' and are skipped by this test.
            If nodo.Name = "add" Then
                'conseguimos el parámetro value del nodo add
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than exactly "1" gives a Normal window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The three key tests cannot match the same node, since the form Name never equals
                ' itself plus a suffix; if a key appears twice in the file, each match is applied
                ' in turn and the last one wins.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Funcion.AColor receives the colour name string that _Closing stored and
                    ' returns the Color assigned to the picker.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next nodo

    End Sub
    ''' <summary>
    ''' Writes the current window state and colour names back into the same add nodes
    ''' Configuraciones reads. Only existing nodes are updated and none is created, so a key absent
    ''' from ElriVo.xml is not saved. As with loading, a missing file or configuration/Usuario node
    ''' throws here, while the form is closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim xmlarc As [Assembly]
        Dim xmlruta As String
        ' Same path rule as Configuraciones, so reading and writing use the one file beside the
        ' assembly.
        xmlarc = Assembly.GetExecutingAssembly()
        xmlruta = xmlarc.Location
        Dim rutaExe As String
        rutaExe = xmlruta
        rutaExe = Path.GetDirectoryName(xmlruta)
        ' The names are taken again here because ColorChanged only handles BottomRightColor, so a
        ' change to TopLeftColor alone would otherwise never reach Color1.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        Dim archivo = New FileInfo(rutaExe & "\ElriVo.xml")
        Dim doc = New XmlDocument()
        'Cargamos el documento
        doc.Load(archivo.FullName)

        'recorremos todos el nodo raiz y buscamos el nodo que deseamos
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                'conseguimos el parámetro value del nodo add
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized falls into the Else branch and is stored as "0", the same as
                    ' Normal, so a form closed while minimised reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next nodo
        ' The whole document is serialised back over the file; nodes for other forms are only read
        ' here, so they are written out with the values they had.
        doc.Save(archivo.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Escape (character code 27) closes the form, which
    ''' runs _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim car As Short

        car = Asc(e.KeyChar)
        If car = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Clears every filter box and label, visible or hidden, and selects the default grouping and
    ''' ordering buttons. Fecha3 and Fecha4, the visible sale-date range, are also reset here.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        TextBox4.Text = ""
        TextBox3.Text = ""
        Label8.Text = ""
        Label7.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label13.Text = ""
        Label12.Text = ""
        TextBox8.Text = ""
        TextBox7.Text = ""
        Label19.Text = ""
        Label18.Text = ""
        TextBox10.Text = ""
        TextBox9.Text = ""
        Label21.Text = ""
        Label24.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label27.Text = ""
        Label28.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label29.Text = ""
        Label30.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        ' Fecha1 and Fecha2 feed the report call directly, while Fecha3 and Fecha4 feed
        ' condicionFecha; all four are cleared.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        Fecha4.ResetText()
        ' Restores the default report options; FlatRadioButton1 is captioned Total in Texto.
        FlatRadioButton1.Checked = True
        FlatRadioButton4.Checked = True
        ' After clearing, focus lands on TextBox6, the first of the VENDEDOR pair.
        TextBox6.Focus()

    End Sub
    ''' <summary>
    ''' Sets captions and tooltips and creates the two empty ZONA tables. It also attaches Salir
    ''' with AddHandler, so calling Texto more than once would attach Salir again and run it once
    ''' per attachment on each key.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")

        Label34.Text = "Desde Zona"
        Label33.Text = "Hasta Zona"
        Label35.Text = "Desde Fecha"
        Label36.Text = "Hasta Fecha"

        ' Fecha3 and Fecha4 are reset here and again in Limpiar, which runs right after Texto in
        ' _Load.
        Fecha3.ResetText()
        Fecha4.ResetText()
        Label11.Text = "Desde Rendicion"
        Label9.Text = "Hasta Rendicion"
        FlatRadioButton9.Text = "Zona"
        FlatRadioButton1.Text = "Total"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: Texto sets captions and handlers, Limpiar sets the defaults, AsignarEventos
    ''' is applied to the form, and Configuraciones runs last so the saved window state and colours
    ''' override the defaults. An exception from Configuraciones, such as a missing ElriVo.xml,
    ''' surfaces from Load after the other steps have already run.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()


    End Sub
    ''' <summary>
    ''' Nothing runs if Validaciones returns False. ArmarCondicion must come before
    ''' infRangoMaquinasCant because the report call reads the condicion and condicionFecha fields
    ''' it rebuilds; without it the previous click's filters would be reused.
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
    ''' Shared pattern for the lookup boxes: a character not found in StringCadena is swallowed,
    ''' Enter moves focus forward, and '*' opens Buscar_Tabla. The Enter and '*' checks only see
    ''' characters that passed the StringCadena test, so both must be in StringCadena for navigation
    ''' and lookup to work.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent; car = 0 then marks the key to be
        ' discarded.
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox2.Focus()
            End If
        End If
        ' Example: pressing '*' gives car = 42; if StringCadena contains it, the lookup runs and
        ' car is reset to 0, so the asterisk itself is never typed into the box.
        If car = 42 Then
            ' The CLIENTES lookup also asks for the NOMBRE, NUMCEDULA, RUC and FECHAINGRESO
            ' columns with their captions; the choice is read back from Campo_clave_tablas and
            ' Campo_numero_tablas.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            ' A zero key leaves the box and its label untouched.
            If Not Campo_clave_tablas = 0 Then
                ' Tag keeps the key column value while Text shows the number column value.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' Client labels come from funcion.Descripcion_Tabla, which is given trimmed
                ' APELLIDO and NOMBRE joined by a space, the CODCLIENTE key and EmpCodigo, instead
                ' of Campo_descripcion_tablas used by the other lookups.
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            car = 0
        End If
        ' Setting e.Handled stops the TextBox from inserting the character.
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                ' Enter in the second client box jumps to TextBox13, the first ZONA box.
                TextBox13.Focus()
            End If
        End If
        If car = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox14.Focus()
            End If
        End If
        If car = 42 Then
            ' Zones use the short Buscar_Tabla form with only the table, description, key and
            ' number columns and a title; every remaining argument is empty.
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                ' Campo_descripcion_tablas carries the description of the picked row straight into
                ' the label.
                Label29.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox15.Focus()
            End If
        End If
        If car = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox16.Focus()
            End If
        End If
        If car = 42 Then
            ' Same lookup pattern over CIUDAD, with DESCIUDAD as the description and NUMCIUDAD as
            ' the number shown.
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                ' Enter leaves the CIUDAD pair for Fecha3, the start of the sale-date filter.
                Fecha3.Focus()
            End If
        End If
        If car = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox3.Focus()
            End If
        End If
        If car = 42 Then
            ' Same lookup pattern over TIPOCLIENTE.
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox11.Focus()
            End If
        End If
        If car = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox12.Focus()
            End If
        End If
        If car = 42 Then
            ' Same lookup pattern over TIPOLISTA, titled as a price list search.
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                ' Enter from TextBox12 moves to TextBox6, so the TIPOLISTA pair leads into the
                ' VENDEDOR pair.
                TextBox6.Focus()
            End If
        End If
        If car = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox5.Focus()
            End If
        End If
        If car = 42 Then
            ' Same lookup pattern over VENDEDOR; TextBox6 is the lower bound of the NUMVENDEDOR
            ' filter built in ArmarCondicion.
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                ' Enter from TextBox5 goes to TextBox15, back to the CIUDAD pair.
                TextBox15.Focus()
            End If
        End If
        If car = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox7.Focus()
            End If
        End If
        If car = 42 Then
            ' Same lookup pattern over COBRADOR.
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                ' Enter from the second COBRADOR box continues to TextBox10, the first
                ' RUBROCLIENTE box.
                TextBox10.Focus()
            End If
        End If
        If car = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Fecha1 and Fecha2 do not filter characters through StringCadena; '*' shows the control's own
    ''' Mensaje property instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then
            Fecha2.Focus()
        End If
        If car = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then
            ' Enter on Fecha2 puts focus on cmdMostrar, so a further Enter presses the button and
            ' builds the report.
            cmdMostrar.Focus()
        End If
        If car = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Up and Down move focus along a fixed chain of controls, and e.Handled keeps the TextBox from
    ''' acting on the arrow itself. Each handler names its neighbours directly, so moving a control
    ''' in the chain means editing the handlers on both sides.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' From the first client box, Up wraps round to Fecha2.
                Fecha2.Focus()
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
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Up from TextBox15 goes to TextBox5, mirroring Enter on TextBox5, which also lands on
    ''' TextBox15.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox4 goes to TextBox16, the second CIUDAD box.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Fecha1 follows TextBox9 in the chain, and Fecha2 wraps Down to TextBox1.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' After the box is validated, funcion.descripcion_rango receives the box, its description
    ''' label, the number column, the table, the description expression and EmpCodigo; the string it
    ''' returns is passed to Mensaje. Every Validated handler for a lookup box follows this form.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' The date controls pass their own Mensaje property to Mensaje after validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' Only the TextBox1/TextBox2 pair is checked here. The city, seller and date ranges reach
    ''' ArmarCondicion unchecked. The comparison is numeric, through Val.
    ''' </summary>
    Function Validaciones() As Boolean
        ' Example: TextBox1 = "20" and TextBox2 = "5" give Val 5 < 20, so the message is shown,
        ' focus returns to TextBox2 and no report is built. With either box empty no check is
        ' made. Val reads leading digits only, so "12abc" counts as 12.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If Val(TextBox2.Text) < Val(TextBox1.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds condicion and condicionFecha from empty on every call, so filters from an earlier
    ''' run never carry over. For each pair, two bounds add a &gt;= and a &lt;= test, one bound adds
    ''' only its side, and two empty bounds add nothing.
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""
        condicionFecha = ""

        'CodCiudad
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            ' Single quotes are doubled so a typed quote stays inside the SQL string literal, and
            ' the bounds are compared as quoted literals. Example: TextBox15 = "3" with TextBox16
            ' empty gives the fragment AND CU.NUMCIUDAD >= '3'.
            condicion = condicion & "AND CU.NUMCIUDAD >= '" + TextBox15.Text.Replace("'", "''") + "' AND CU.NUMCIUDAD <= '" + TextBox16.Text.Replace("'", "''") + "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD >= '" + TextBox15.Text.Replace("'", "''") + "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD <= '" + TextBox16.Text.Replace("'", "''") + "' "
        End If
        'CodVendedor
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            ' The VENDEDOR pair filters V.NUMVENDEDOR; the aliases CU and V must exist in the
            ' query that receives condicion.
            condicion = condicion & "AND V.NUMVENDEDOR >= '" + TextBox6.Text.Replace("'", "''") + "' AND V.NUMVENDEDOR <= '" + TextBox5.Text.Replace("'", "''") + "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" + TextBox6.Text.Replace("'", "''") + "'"
        End If
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" + TextBox5.Text.Replace("'", "''") + "' "
        End If
        'Filtro Fecha de Facturacion
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            ' Keeps an outer MC row only when at least one VENTAS row, linked through
            ' MAQUINACONSUMO to the same CODMAQUINA, NUMMAQUINA and CODCLIENTE, has its FECHAVENTA
            ' in the range; BETWEEN includes both end dates. MC must be an alias in the receiving
            ' query.
            condicionFecha = condicionFecha & " AND (SELECT COUNT(*) FROM VENTAS V INNER JOIN MAQUINACONSUMO MCO ON V.CODVENTA = MCO.CODVENTA WHERE MCO.CODMAQUINA = MC.CODMAQUINA AND MCO.NUMMAQUINA = MC.NUMMAQUINA AND MCO.CODCLIENTE= MC.CODCLIENTE AND V.FECHAVENTA BETWEEN '" + Fecha3.FechaCadena + "' AND '" + Fecha4.FechaCadena + "')>0 "
        End If
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena = "" Then
            ' With only Fecha3 set the range is open upward, and with only Fecha4 set, open
            ' downward.
            condicionFecha = condicionFecha & "AND (SELECT COUNT(*) FROM VENTAS V INNER JOIN MAQUINACONSUMO MCO ON V.CODVENTA = MCO.CODVENTA WHERE MCO.CODMAQUINA = MC.CODMAQUINA AND MCO.NUMMAQUINA = MC.NUMMAQUINA AND MCO.CODCLIENTE= MC.CODCLIENTE AND V.FECHAVENTA >= '" + Fecha3.FechaCadena + "')>0 "
        End If
        If Fecha3.FechaCadena = "" And Fecha4.FechaCadena <> "" Then
            condicionFecha = condicionFecha & "AND (SELECT COUNT(*) FROM VENTAS V INNER JOIN MAQUINACONSUMO MCO ON V.CODVENTA = MCO.CODVENTA WHERE MCO.CODMAQUINA = MC.CODMAQUINA AND MCO.NUMMAQUINA = MC.NUMMAQUINA AND MCO.CODCLIENTE= MC.CODCLIENTE AND V.FECHAVENTA <= '" + Fecha4.FechaCadena + "')>0  "
        End If

    End Sub

    Private Sub infRangoMaquinasCant()

        ' A new viewer and report object are created on every click, so each report opens in its
        ' own maximised window.
        Ver = New VerInformes
        reporte = New Reportes.infRangoMaquinasCliente
        orden = ""

        ' The report function gets the label descriptions of each chosen bound and the Fecha1 and
        ' Fecha2 strings, while the CIUDAD, VENDEDOR and sale-date limits reach it only through
        ' condicion and condicionFecha; two literal 0 arguments are passed alongside orden and
        ' tipo.
        reporte.SetDataSource(informe.infRangoMaquinasClientes(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, _
                                                                Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, _
                                                                condicionFecha, orden, 0, tipo))

        ' Hides the group tree pane of the Crystal Reports viewer.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Same Validated form for the RUBROCLIENTE pair, TextBox10 and TextBox9, whose labels Label24
    ''' and Label21 are the ones passed to the report.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)

    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                TextBox9.Focus()
            End If
        End If
        If car = 42 Then
            ' Same lookup pattern over RUBROCLIENTE.
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim car As Short

        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                ' Enter from TextBox9 continues to Fecha1.
                Fecha1.Focus()
            End If
        End If
        If car = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If


    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Only TextBox1, TextBox5, TextBox6, TextBox15 and TextBox16 select their whole text on entry,
    ''' so typing replaces the old value; an empty box is left as is.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox5.GotFocus, TextBox6.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus
        Dim txt As TextBox
        ' The implicit conversion from Object works because only TextBox controls are attached to
        ' this handler.
        txt = sender
        If txt.Text.Length > 0 Then txt.SelectAll()
    End Sub
    ''' <summary>
    ''' Moves the selection through a fixed date layout while typing, through late binding on
    ''' sender. Example: after two characters the caret is at 2, so the two characters from position
    ''' 3 are selected; at 5, the four characters from position 6 are selected, which makes
    ''' positions 2 and 5 the separators.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        ' SelectionStart is converted to a String and back to a number when compared with the Case
        ' values.
        Dim TextoSelecion As String = sender.SelectionStart
        Select Case TextoSelecion
            Case 2
                sender.Select(3, 2)

            Case 5
                sender.Select(6, 4)
        End Select
    End Sub
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' Selecting the first two characters on entry lets the first date segment be overwritten
        ' at once.
        sender.Select(0, 2)
    End Sub
    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox16.TextChanged

    End Sub
    ''' <summary>
    ''' Fecha3 and Fecha4 sit in the arrow chain between TextBox16 and TextBox6.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Unlike Fecha1 and Fecha2, Fecha3 and Fecha4 filter keys through StringCadena, and '*' gets
    ''' no special handling.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                Fecha4.Focus()
            End If
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged
    End Sub
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from Fecha4 continues to TextBox6, the first VENDEDOR box.
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                ' Enter on Fecha4 ends on cmdMostrar, as Fecha2 does.
                cmdMostrar.Focus()
            End If
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged
    End Sub
End Class
End Namespace
