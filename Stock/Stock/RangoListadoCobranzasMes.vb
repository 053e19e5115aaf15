' Builds the filters for a monthly collections listing and opens it in a report viewer. On load,
' Texto sets captions and hooks Escape, Limpiar empties every range box and sets both dates to
' today, and Configuraciones reads window state and two gradient colours from ElriVo.xml; _Closing
' writes those three values back. Each range box filters keystrokes against StringCadena, moves
' focus on Enter and the arrow keys, and opens a lookup on '*', keeping the picked key in Tag and
' a description in its paired label. Mostrar checks the client range, rebuilds the SQL fragment in
' condicion and passes it with the label texts to informe.infListadoCobranzasMes.
Imports System.Drawing
Imports System.Xml
Imports System.Data
Namespace Stock
Partial Public Class RangoListadoCobranzasMes
    Inherits System.Windows.Forms.Form
    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' Sent through CByte as the last argument of the report call. No code in this class assigns
    ''' it, so it keeps the Integer default of 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' ArmarCondicion rebuilds this from empty on every Mostrar, and infRangoListadoCobranzaMes
    ''' reads it, so the two must run in that order.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Reset to an empty string before each report call and passed as the ordering argument.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Colour names taken from Color.Name. _Closing stores them under the keys Me.Name + "Color1"
    ''' and Me.Name + "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String


    ''' <summary>
    ''' Both colour controls raise this, and both colour names are captured. Color1 and Color2 are
    ''' what _Closing writes back, and _Closing also takes them from the controls before saving.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh repaints the whole form, so OnPaintBackground redraws the gradient with the new
        ' colour at once.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString


    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a gradient along the diagonal. It runs from
    ''' TopLeftColor at the upper-left corner to BottomRightColor at the lower-right and covers the
    ''' whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            ' A new brush is built on every paint because it is sized to the current
            ' ClientRectangle. If the constructor throws, as LinearGradientBrush does for a
            ' zero-width or zero-height rectangle such as a minimized form, the empty Catch drops
            ' the error and nothing is painted. brush then stays Nothing, and the Finally skips
            ' Dispose.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle _
                    , TopLeftColor.Color _
                    , BottomRightColor.Color _
                    , System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' Frees the GDI+ brush on every paint instead of leaving it to finalization. Without
            ' this, each repaint would hold one more native brush until the collector ran.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole ClientRectangle, so a size change alters every
    ''' pixel. Repainting the full form keeps the old and new areas from showing two gradients with
    ''' a visible seam.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder holding the executing assembly. Doc.Load throws if the
    ''' file is missing. Doc("configuration").Item("Usuario") must exist, or the For Each fails on
    ''' Nothing.
    ''' </summary>
    Private Sub Configuraciones()
        Dim objParentAssembly As System.Reflection.Assembly
        Dim strAssemblyLocation As String
        Dim strDirectorioArchivo As String
        '
        ' obtengo la dirección del ensamblado inicial 
        objParentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strAssemblyLocation = objParentAssembly.Location
        strDirectorioArchivo = strAssemblyLocation
        ' extraigo solo el directorio del ensamblado 
        strDirectorioArchivo = System.IO.Path.GetDirectoryName(strAssemblyLocation)
        ' The path is built by joining the assembly's folder and the file name with a backslash,
        ' so the file must sit beside the executable.
        Dim drArchivo As New System.IO.FileInfo(strDirectorioArchivo & "\ElriVo.xml")
        Dim Doc As New XmlDocument()
        Doc.Load(drArchivo.FullName)
        Dim nodo As XmlNode
        ' Only direct children of the Usuario element are visited. Comment nodes and other
        ' elements fail the Name = "add" test and are skipped.
        For Each nodo In Doc("configuration").Item("Usuario")
            ' Every add node must carry a key attribute, because GetNamedItem returns Nothing when
            ' it is missing and reading .Value then throws. The value attribute is read only on
            ' nodes whose key matches.
            If nodo.Name = "add" Then
                ' verifica que el nodo que se recorre correesponda al formulario .. 
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' adquiero el valor del nodo 
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        ' pone al formulario en estado maximizado 
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        ' pone al formulario en estado normal 
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The colour keys add a suffix to the form's Name. For a form named Rango, the
                ' keys are RangoColor1 for the top-left colour and RangoColor2 for the
                ' bottom-right one.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' asigna al color del formulario el color salvado en el archivo xml 
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    ' asigna al color del formulario el color salvado en el archivo xml 
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next nodo
    End Sub

    ''' <summary>
    ''' Loads ElriVo.xml again, updates the matching add nodes and saves it. Only keys already in
    ''' the file are changed; a missing key is not created, so that setting is not stored. Errors
    ''' from Load or Save are not caught, so a missing or read-only file raises its exception while
    ''' the form closes.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim objParentAssembly As System.Reflection.Assembly
        Dim strAssemblyLocation As String
        Dim strDirectorioArchivo As String
        ' obtengo la dirección del ensamblado inicial 
        objParentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strAssemblyLocation = objParentAssembly.Location
        strDirectorioArchivo = strAssemblyLocation
        ' extraigo solo el diectorio del ensamblado 
        strDirectorioArchivo = System.IO.Path.GetDirectoryName(strAssemblyLocation)
        ' creo un objeto para manipular el archivo xml 
        Dim drArchivo As New System.IO.FileInfo(strDirectorioArchivo & "\ElriVo.xml")
        Dim Doc As New XmlDocument()
        ' The colours are read from the controls here, just before saving, so the file gets what
        ' is on screen even if ColorChanged never ran during this session.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        Doc.Load(drArchivo.FullName)
        Dim nodo As XmlNode
        For Each nodo In Doc("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized maps to "1". A minimized form is stored as "0" and comes back
                    ' Normal on the next load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' salva el estado del formulario en maximizado 
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ' salva el estado del formulario en Normal 
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' salva el color del formulario 
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    ' salva el color del formulario 
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next nodo
        ' Save writes the whole loaded document back, so add nodes for other forms keep the values
        ' they had when loaded.
        Doc.Save(drArchivo.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by AddHandler in Texto, not by a Handles clause. Code 27 is
    ''' Escape, and Close runs _Closing, which saves the window settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Empties every from/to box and its description label, sets both dates to today and puts focus
    ''' on Fecha1. The labels matter as much as the boxes: infRangoListadoCobranzaMes sends label
    ''' texts, not box texts, to the report, so clearing the labels is what resets those arguments.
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
        ' ToShortDateString follows the current culture's short date pattern, so the starting text
        ' of Fecha1 and Fecha2 depends on regional settings.
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        Me.Fecha1.Focus()
        Me.FlatRadioButton9.Checked = True
        Me.FlatRadioButton4.Checked = True
        Me.FlatRadioButton12.Checked = True
    End Sub

    ''' <summary>
    ''' Creates two empty DataTables named ZONA and sets captions and tooltips. It also hooks Salir
    ''' to the form's KeyPress. It must run only once per form, because each call adds one more
    ''' KeyPress handler, and Escape would then call Close more than once.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")


        Me.Label5.Text = "Desde Fecha"
        Me.Label23.Text = "Hasta Fecha"
        Me.Label34.Text = "Desde Zona"

        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"

        Me.Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Me.Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        'Ahora el boton cancelar se ejecuta desde Form_KeyPress
        AddHandler Me.KeyPress, AddressOf Me.Salir

    End Sub

    ''' <summary>
    ''' Order matters. Texto hooks Escape before anything else, Limpiar sets the default values, and
    ''' Configuraciones runs last, so the saved window state and colours override the designer's
    ''' values.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Me.Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' The report is built only if Validaciones returns True. ArmarCondicion must come before the
    ''' report call because the report reads the condicion field it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoListadoCobranzaMes()
        End If
    End Sub


    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Every range box uses this pattern. A key not found in StringCadena is set to 0 and
    ''' swallowed. Enter moves focus only if Chr(13) is in StringCadena, since that check sits in
    ''' the Else. '*' (code 42) opens the lookup only if '*' is in StringCadena, because otherwise
    ''' keyascii was already zeroed. The '*' itself never reaches the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
        End If

        If keyascii = 42 Then
            ' Opens the client lookup with extra column names, each followed by a text, beside the
            ' number and surname. The choice comes back through the shared Campo_clave_tablas and
            ' Campo_numero_tablas.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            ' A key of 0 is treated as no selection, so the box, its Tag and its label keep their
            ' earlier values.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' Unlike the other lookups, the client description is fetched again by key through
                ' funcion.Descripcion_Tabla. The expression trims surname and name and joins them
                ' with a space, and the lookup is keyed by CODCLIENTE and EmpCodigo.
                Me.Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        ' Handled = True keeps a zeroed key, whether filtered out or '*', from being typed into
        ' the box.
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End of the client range. Enter goes on to TextBox13, so the Enter order runs from clients to
    ''' zones.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox13.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Me.Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Start of the zone range. This lookup and all the others except the client ones copy
    ''' Campo_descripcion_tablas straight into the label, with no second query.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox14.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Me.Label29.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End of the zone range. Enter moves on to the first city box.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox15.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Me.Label30.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' First city box. Enter goes to the Mostrar button, which ends the Enter chain TextBox1 → 2 →
    ''' 13 → 14 → 15. It is also the only box whose text ArmarCondicion turns into an SQL filter.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.cmdMostrar.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Me.Label31.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Second city box. Its Enter chain runs TextBox16 → 4 → 3 → 11 → 12 → 6 → 5 → 8 → 7 → Fecha1.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Me.Label32.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Start of the client type range, which is looked up in TIPOCLIENTE.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Me.Label8.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End of the client type range. Enter moves to the price list boxes.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox11.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Me.Label7.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Start of the price list range, which is looked up in TIPOLISTA. Its label, Label27, is
    ''' passed to the report.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox12.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Me.Label27.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End of the price list range. Enter moves to the salesperson boxes.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Me.Label28.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Start of the salesperson range, which is looked up in VENDEDOR. Its label, Label13, is
    ''' passed to the report.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Me.Label13.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End of the salesperson range. Enter moves to the collector boxes.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Start of the collector range, which is looked up in COBRADOR. Its label, Label19, is passed
    ''' to the report.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Me.Label19.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End of the collector range. Enter leaves the ranges and goes to Fecha1.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Fecha1.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' The date boxes do not filter against StringCadena. Here '*' does not open a lookup; it
    ''' passes Fecha1.Mensaje to Principal.Mensaje, and since Handled stays False the character
    ''' still reaches the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then Me.Fecha2.Focus()
        If keyascii = 42 Then Principal.Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Enter from the end date goes to TextBox15, so the dates lead into the city box.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then Me.TextBox15.Focus()
        If keyascii = 42 Then Principal.Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Up and Down move focus within the arrow-key order, and Handled = True stops the box from
    ''' also acting on the key. This order differs from the Enter order; here Up from TextBox1 goes
    ''' to Fecha2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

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

    ''' <summary>
    ''' Arrow keys walk the zone boxes between the client end box and the first city box.
    ''' </summary>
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

    ''' <summary>
    ''' Up goes to Fecha2 and Down to Fecha1, so Fecha1, Fecha2 and TextBox15 form a closed loop
    ''' under the arrow keys.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from the second city box goes back to TextBox15, and Down enters the client type range.
    ''' </summary>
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
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the last collector box goes to Fecha1, not to the rubro boxes.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from Fecha1 goes to TextBox15, which closes the arrow loop described at
    ''' TextBox15_KeyDown.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from Fecha2 goes to TextBox15, just as Enter does.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Runs after focus leaves the box and validation passes, so numbers typed by hand get the same
    ''' checking as '*' lookups. funcion.descripcion_rango receives the box, the label, the number
    ''' column, the table, the description expression and EmpCodigo. Its returned text goes to
    ''' Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        ' Same check for the zone boxes, using NUMZONA in ZONA with DESZONA as the description.
        Principal.Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' Hands the control's own Mensaje text to Principal.Mensaje once the date has been validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Only the client range is compared; the other ranges are not checked here. Val reads the
    ''' leading number of the text, so "50" against "7" gives 7 &lt; 50, and the form shows the
    ''' message, moves focus to TextBox2 and returns False. A box with no leading digits counts as
    ''' 0. If either box is empty, the check is skipped.
    ''' </summary>
    Function Validaciones() As Boolean
        ' And evaluates both sides, unlike AndAlso. Both are simple length tests, so this causes
        ' no side effect.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If Val(TextBox2.Text) < Val(TextBox1.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Validaciones = False
                Exit Function
            End If
        End If

        Validaciones = True
    End Function
    ''' <summary>
    ''' Rebuilds condicion from empty on each call, so no filter from an earlier Mostrar carries
    ''' over. It covers four date cases: both dates, start only, end only, or neither, which adds no
    ''' date filter. Each part refers to the aliases CO and CI, so the query that receives it must
    ''' define them.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' For start text S and end text E, this gives CO.FECHACOBRO >= S at 00:00:00 and
            ' CAST(CO.FECHACOBRO AS DATETIME) <= E at 23:59:59, so both end days are included. The
            ' database converts the date text to a date, so the format of FechaCadena must be one
            ' it reads.
            condicion = condicion + "AND CO.FECHACOBRO >= CAST('" + Me.Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) AND CAST(CO.FECHACOBRO AS DATETIME) <= CAST('" + Me.Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND CO.FECHACOBRO >= CAST('" + Me.Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND CO.FECHACOBRO <= CAST('" + Me.Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If

        If TextBox15.Text.Length <> 0 Then
            ' Doubling single quotes keeps the city text inside its SQL literal. For example,
            ' O'Higgins becomes 'O''Higgins'. The column is compared as text.
            condicion = condicion + "AND CI.NUMCIUDAD = '" + Replace(TextBox15.Text, "'", "''") + "'"
        End If


    End Sub
    ''' <summary>
    ''' Creates a new viewer and report on every call, so each Mostrar opens its own window. The
    ''' report gets the label descriptions, not the typed numbers or Tag keys, in this order:
    ''' client, salesperson, collector and client type pairs, the two dates, then the zone, rubro
    ''' and price list pairs, followed by the constants, condicion and orden.
    ''' </summary>
    Private Sub infRangoListadoCobranzaMes()
        Ver = New VerInformes
        reporte = New Reportes.infListadoCobranzasdelMes
        Const T As Byte = 0

        orden = ""

        ' CByte(Me.tipo) would throw OverflowException for a value outside 0 to 255. As shown,
        ' tipo is 0.
        reporte.SetDataSource(informe.infListadoCobranzasMes(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, T, condicion, orden, CByte(0), CByte(Me.tipo)))
        ' DisplayGroupTree = False hides the viewer's group tree panel, so the report fills the
        ' whole viewer width.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Rubro range boxes, looked up in RUBROCLIENTE. Their labels, Label24 and Label21, are passed
    ''' to the report even though no Enter key leads into TextBox10. It is reached with the mouse,
    ''' Tab, or Up from TextBox9.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' Start of the rubro range. Enter moves on to its end box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.TextBox9.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Me.Label24.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' End of the rubro range. Enter goes to Fecha1, as it does from TextBox7.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.Fecha1.Focus()
            End If
        End If

        If keyascii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Me.Label21.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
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
    ''' Up from TextBox10 goes to TextBox7, but Down from TextBox7 goes to Fecha1, so the arrow path
    ''' into the rubro boxes runs one way only.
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
    ''' <summary>
    ''' Shared by the zone and city boxes. sender is converted to TextBox implicitly. Selecting the
    ''' existing text lets the next keystroke or lookup replace it; an empty box is left as it is.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.GotFocus, TextBox14.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus
        Dim txt As TextBox
        txt = sender
        If txt.Text.Length > 0 Then
            txt.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' SelectionStart is read late-bound into a local that hides the Texto method, and the Select
    ''' Case compares that text with the numbers 2 and 5. It fits a layout of two characters, a
    ''' separator, two characters, a separator and four characters. Once the caret reaches 2, the
    ''' next two characters are selected (Select(3, 2)); at 5, the four after the second separator
    ''' are.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim Texto As String = sender.SelectionStart
        Select Case CStr(Texto)
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Selecting the first two characters on entry means typing overwrites the leading part of the
    ''' date. Fecha_TextChanged then moves the selection on to the next parts.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        sender.Select(0, 2)
    End Sub

End Class
End Namespace
