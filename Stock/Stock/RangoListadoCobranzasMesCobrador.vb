' Gathers filter ranges and a date range, builds a SQL condition on CO.FECHACOBRO, and shows the
' report produced by informe.infListadoCobranzasMesCobrador in a maximised Crystal Reports viewer.
' Paired from/to boxes cover CLIENTES, ZONA, CIUDAD, TIPOCLIENTE, TIPOLISTA, VENDEDOR, COBRADOR
' and RUBROCLIENTE. Each box filters keystrokes against Principal.StringCadena, opens a
' Buscar_Tabla lookup on an asterisk, and moves focus on Enter or the arrow keys. On Validated,
' each box resolves its description label through Principal.funcion.descripcion_rango. Clicking
' Mostrar runs Validaciones, then ArmarCondicion to fill the shared condicion field, then the
' report call. Window state and the two gradient colours painted behind the form are read from
' ElriVo.xml on load and written back to it on close.
Imports System.IO
Imports System.Xml
Imports Stock.VerInformes
Imports Stock.Funcion
Imports Stock.Reportes
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class RangoListadoCobranzasMesCobrador
    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' Passed unchanged as the last argument of informe.infListadoCobranzasMesCobrador.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' condicion is rebuilt from empty by ArmarCondicion on every Mostrar click, and the report
    ''' call reads it right after. orden is reset to empty just before that call.
    ''' </summary>
    Dim condicion, orden As String
    ''' <summary>
    ''' Names of the two gradient colours that are saved on close. They are filled in
    ''' ColorChanged and again from the pickers in _Closing.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Wired to BottomRightColor's ColorChanged event. It repaints the gradient at once and copies
    ''' both corner colour names, so the values saved on close reflect the current pickers.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient instead of a flat background. If the
    ''' brush cannot be built, for example because a minimised form has a zero-width client
    ''' rectangle, the empty Catch leaves the background unpainted for that pass.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            ' ForwardDiagonal runs the blend from the top-left corner to the bottom-right,
            ' matching which picker supplies which end.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                                    BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush is still Nothing when the constructor threw, so the Nothing check keeps
            ' Dispose from failing. Otherwise the GDI+ brush is released on every paint.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A gradient depends on the rectangle size, so a full repaint is forced after a resize.
    ''' Without it, only newly exposed strips would be painted, leaving the old gradient visible.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads this form's entries from ElriVo.xml in the executable's folder. The key equal to the
    ''' form name holds "1" for maximised; any other value means normal. The same key with a
    ''' "Color1" or "Color2" suffix holds a corner colour name. If a key is absent, the designer
    ''' value stays. A missing file, a missing configuration/Usuario element, or an add node without
    ''' key or value raises an exception here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ObjAssembly As System.Reflection.Assembly
        Dim strLoc As String
        Dim strNewExePath As String
        Dim FInfo As FileInfo


        ObjAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strLoc = ObjAssembly.Location

        strNewExePath = strLoc

        strNewExePath = Path.GetDirectoryName(strLoc)
        FInfo = New FileInfo(strNewExePath + "\ElriVo.xml")


        Dim xml As New XmlDocument()
        xml.Load(FInfo.FullName)
        ' The XmlNode string indexer returns the first child element with that name. Looping over
        ' Usuario visits all its child nodes, including comments and text, which is why the node
        ' name is tested before the attributes are read.
        For Each node As XmlNode In xml("configuration")("Usuario")
            'para leer los values de nuestro archivo de configuraciones
            If node.Name = "add" Then
                ' The three key tests are separate Ifs rather than ElseIf, so each add node is
                ' checked against all three keys. If a key appears twice in the file, the later
                ' node wins.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Colour names written by _Closing come from Color.Name and are turned back
                    ' into colours here with Color.FromName.
                    TopLeftColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Writes back the same three keys that Configuraciones reads, using the same file beside the
    ''' executable. Only add nodes already present with a matching key are overwritten; no node is
    ''' created, so a key absent from the file is not stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ObjAssembly As System.Reflection.Assembly
        Dim strLoc As String
        Dim strNewExePath As String
        Dim FInfo As FileInfo


        ObjAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strLoc = ObjAssembly.Location

        strNewExePath = strLoc

        strNewExePath = Path.GetDirectoryName(strLoc)
        FInfo = New FileInfo(strNewExePath + "\ElriVo.xml")

        ' Both names are read again from the pickers here. Color1 and Color2 are otherwise
        ' refreshed only when BottomRightColor raises ColorChanged.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        Dim xml As New XmlDocument()
        xml.Load(FInfo.FullName)
        For Each node As XmlNode In xml("configuration")("Usuario")
            'para leer los values de nuestro archivo de configuraciones
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized stores "1". Normal and Minimized both store "0", so a form
                    ' closed while minimised reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then

                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then

                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        ' Save rewrites the whole document, so other forms' entries are written back unchanged.
        xml.Save(FInfo.FullName)
    End Sub

    ''' <summary>
    ''' Attached in Texto to the form's KeyPress event. Character 27 is Escape, which closes the
    ''' form and so triggers _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to its starting state: every range box and its description label is emptied,
    ''' both dates are set to today, and the default radio buttons are checked.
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

        ' Today's short date string is used as the default, so an untouched form filters on the
        ' current day.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        Fecha1.Focus()
        ' These three radio buttons are the defaults. ArmarCondicion adds a HORARIO filter only
        ' when FlatRadioButton10 or FlatRadioButton11 is checked.
        FlatRadioButton9.Checked = True
        FlatRadioButton4.Checked = True
        FlatRadioButton12.Checked = True
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips and creates both ZONA tables. It is called once from _Load; a
    ''' second call would attach Salir to KeyPress twice.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")

        Label5.Text = "Desde Fecha"
        Label23.Text = "Hasta Fecha"
        Label34.Text = "Desde Zona"
        ' The ampersand marks the following letter as the button's Alt access key and is not
        ' displayed.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters: Texto sets captions and the Escape handler, and Limpiar fills default
    ''' values. Principal.AsignarEventos(Me) runs next, and Configuraciones applies the saved window
    ''' state and colours last so they override designer values.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Texto()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
        Fecha1.Focus()

    End Sub


    ''' <summary>
    ''' ArmarCondicion must run before the report call because the report reads the condicion field
    ''' it fills. When Validaciones returns False, neither runs and no viewer opens.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoListadoCobranzaMesCobrador()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' This handler is the pattern for every range box. A character missing from
    ''' Principal.StringCadena is zeroed and swallowed. Enter moves focus on, and an asterisk opens
    ''' the lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent. Setting KeyAscii to 0 then also skips the
        ' asterisk branch, so Enter and the lookup work only if those characters are in
        ' Principal.StringCadena.
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If

        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            ' A zero key means the lookup closed without a choice, so the box and label keep their
            ' previous contents.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' For clients, the label is filled by a separate query that joins the trimmed
                ' surname and name, rather than from Campo_descripcion_tablas as the other lookups
                ' do.
                Label6.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If

            ' Zeroing here stops the asterisk itself from being typed into the box after the
            ' lookup.
            KeyAscii = 0

        End If
        ' Handled suppresses the character, so a rejected key never reaches the text.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper bound of the client range. Enter passes on to the zone range, and Validaciones
    ''' compares this box against TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If

        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If

            KeyAscii = 0

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Lower bound of the ZONA range. Unlike clients, its label takes the description returned by
    ''' the lookup itself.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper bound of the ZONA range. Enter moves to the city box TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The only city box that affects the query: ArmarCondicion filters on its text. Enter jumps
    ''' straight to the Mostrar button.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' City box whose value is not used by ArmarCondicion or the report call. Enter moves on to
    ''' TextBox4.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower bound of the TIPOCLIENTE range, shown in Label8.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper bound of the TIPOCLIENTE range. Enter continues to the TIPOLISTA range.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Lower bound of the TIPOLISTA range. Its description in Label27 is passed to the report.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper bound of the TIPOLISTA range. Enter continues to the VENDEDOR range.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower bound of the VENDEDOR range, shown in Label13.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper bound of the VENDEDOR range. Enter continues to the COBRADOR range.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Lower bound of the COBRADOR range, shown in Label19.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper bound of the COBRADOR range. Enter jumps to the first date.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Date boxes apply no character filter and never set Handled. An asterisk shows the control's
    ''' own Mensaje text and is still passed on to the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Enter from the end date goes to TextBox15, so the Enter chain from the dates ends at the
    ''' Mostrar button.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If

        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' This handler is the pattern for the arrow keys. Up and Down move focus between fields, and
    ''' Handled stops the control's default arrow handling.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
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
    ''' From the city box, Up returns to the end date and Down to the start date, so the arrows
    ''' cycle among the two dates and TextBox15.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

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
                TextBox12.Focus()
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
                TextBox8.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The date controls follow the same arrow cycle: Up goes to TextBox15 and Down to the end
    ''' date.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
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
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' After focus leaves a box, descripcion_rango receives the box, its label, the number column,
    ''' the table, the description expression and EmpCodigo. The text it returns is shown through
    ''' Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Shows the date control's own Mensaje text once focus leaves it.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Only the client range is checked, and only when both bounds are filled. An empty bound, or
    ''' any other range, always passes.
    ''' </summary>
    Public Function Validaciones() As Boolean
        Validaciones = True
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Val compares the values as numbers, so "120" to "95" passes, whereas a string
            ' comparison would reject it. Val stops at the first non-numeric character, so "12a"
            ' counts as 12.
            If Val(TextBox2.Text) < Val(TextBox1.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Validaciones = False
            End If
        End If




    End Function

    ''' <summary>
    ''' Builds a SQL fragment from the dates, the HORARIO radio buttons and TextBox15. Every clause
    ''' starts with AND, so the text only works appended after an existing condition. With no dates,
    ''' no radio choice and no city, condicion stays empty.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        ' With both dates as d1 and d2, the fragment keeps rows from d1 00:00:00 up to d2
        ' 23:59:59, so the whole end day is included. The date strings come from FechaCadena and
        ' are inserted as typed.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CAST(CO.FECHACOBRO AS DATETIME) <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        ' With only a start date the range is open-ended upward; the next If covers only an end
        ' date.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' Two separate Ifs: if both buttons share a group, at most one clause is added. If neither
        ' is checked, HORARIO is not filtered.
        If FlatRadioButton10.Checked = True Then
            condicion += "AND V.HORARIO = 1 "
        End If
        If FlatRadioButton11.Checked = True Then
            condicion += "AND V.HORARIO = 2 "
        End If
        If TextBox15.Text.Length <> 0 Then
            ' Single quotes are doubled so the number stays inside the SQL literal; O'X becomes
            ' O''X. This clause is appended last and has no trailing space, so any clause added
            ' after it needs a leading space.
            condicion = condicion & "AND CI.NUMCIUDAD = '" & TextBox15.Text.Replace("'", "''") & "'"
        End If

    End Sub



    ''' <summary>
    ''' Each call opens a new viewer window with Show rather than ShowDialog, so several reports can
    ''' be open at once while the form stays usable.
    ''' </summary>
    Private Sub infRangoListadoCobranzaMesCobrador()
        Ver = New VerInformes
        reporte = New Reportes.infListadoCobranzasdelMesCobrador
        orden = ""
        ' The report receives the description labels rather than the typed numbers, together with
        ' the raw date strings, condicion, orden and tipo. The city range reaches the query only
        ' through condicion.
        reporte.SetDataSource(informe.infListadoCobranzasMesCobrador(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo))
        ' The group tree is hidden and the viewer is maximised before Show, so the report opens
        ' full size.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Lower bound of the RUBROCLIENTE range. Its label Label24 is passed to the report ahead of
    ''' Label21.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Lower bound of the RUBROCLIENTE range. Enter moves to its upper bound TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper bound of the RUBROCLIENTE range. Enter jumps to the first date.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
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
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Down from the last RUBROCLIENTE box wraps to the first date.
    ''' </summary>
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

    ''' <summary>
    ''' Up from here returns to TextBox7, the last COBRADOR box.
    ''' </summary>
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
    ''' Selecting all text on entry lets typing replace the previous value. This happens only for
    ''' the client and city boxes listed here, and only when the box is not empty. sender is
    ''' assigned to a TextBox, so only TextBox events should be added to this list.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus, TextBox1.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus
        Dim txt As TextBox
        txt = sender
        If txt.Text.Length > 0 Then
            txt.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Moves through a day/month/year layout with separators at positions 2 and 5. When the caret
    ''' reaches 2, after two day digits, the month characters 3 to 4 are selected. At 5 the four
    ''' year characters from 6 are selected, so the next keys overwrite that part.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged, Fecha1.TextChanged
        Dim seleccion As String
        ' sender is Object, so SelectionStart and Select are late-bound calls. The position is
        ' held in a String and compared with the integer cases through implicit conversion.
        seleccion = sender.SelectionStart
        Select Case seleccion
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    ''' <summary>
    ''' Selecting the first two characters on entry means the first keys typed replace the day.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus, Fecha1.GotFocus
        sender.Select(0, 2)
    End Sub

End Class
End Namespace
