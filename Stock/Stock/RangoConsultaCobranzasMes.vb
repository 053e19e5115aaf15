' Builds a filtered cobros report. Each pair of text boxes is a desde/hasta range over a lookup
' table, filled either by typing or by '*', which opens Buscar_Tabla, and the label beside each
' box holds the matching description. Mostrar runs Validaciones first. ArmarCondicion then
' rebuilds the shared condicion string from the cobrador range, the dates and the horario radio
' buttons, and infRangoConsultaCobranzaMes passes that string plus the description labels to
' informe.infConsultaCobranzasMes and shows the report. Load sets captions, clears the fields and
' reads window state and gradient colours from ElriVo.xml, which _Closing writes back.
Namespace Stock
Partial Public Class RangoConsultaCobranzasMes

#Region "Declaraciones"
    Private SentSucursal As New SentSucursal.Sucursal
    Private SentCliente As New SentClientes.Clientes

    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow

    Private i As Integer
    ''' <summary>
    ''' Passed as the last argument of the report query; the meaning of each value is listed in
    ''' infRangoConsultaCobranzaMes.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Written only by ArmarCondicion and read by infRangoConsultaCobranzaMes, so the report always
    ''' uses the condition built on the latest Mostrar click.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Reset to an empty string before every report, so no ordering text reaches the query.
    ''' </summary>
    Private orden As String

#End Region

#Region "Configuracion del Form"

    'Codigo necesario para el manejo de cambio de colores del formulario

    Dim Color1, Color2 As String

    ''' <summary>
    ''' The events of both colour controls are handled, and both names are read here. Color1 and
    ''' Color2 are filled by this handler and by Configuraciones, and _Closing writes whatever they
    ''' hold when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground redraws the gradient with the colour just picked.
        Me.Refresh()

        ' Color.Name is stored as text so that Configuraciones can turn it back into a colour with
        ' Color.FromName on the next load.
        Color1 = TopLeftColor.Color.Name.ToString 'Arranca el valor a guardar
        Color2 = BottomRightColor.Color.Name.ToString 'Arranca el valor a guardar
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient running from TopLeftColor in the
    ''' upper-left corner to BottomRightColor in the lower-right. The base method is not called, so
    ''' nothing else is painted underneath.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Definimos el objeto LinearGradientBrush, que nos facilitará 
        ' pintar con gradientes en el formulario; para ello necesitamos

        Dim BrushFondo As System.Drawing.Brush

        ' LinearGradientBrush throws on a rectangle with zero width or height, as when the form is
        ' minimized; the empty Catch skips painting in that case instead of letting the paint
        ' event fail.
        Try
            BrushFondo = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                      TopLeftColor.Color, BottomRightColor.Color, _
                      System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(BrushFondo, Me.ClientRectangle)
        Catch
            'nada
        Finally
            ' BrushFondo stays Nothing if the constructor threw, hence the check. A new brush is
            ' created and disposed on every paint, so no GDI object outlives the call.
            If Not BrushFondo Is Nothing Then
                BrushFondo.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Refresh on every resize repaints the whole client area, so the gradient stretches to the
        ' new size instead of keeping the old one.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-user window state and gradient colours from ElriVo.xml, which sits in the folder
    ''' of the executing assembly. doc.Load throws if the file is missing or malformed, and nothing
    ''' here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        ' Aqui generamos la ruta del archivo de Configuracion del Usuario
        Dim thisAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        ' Only the folder of the executing assembly is kept, so the settings file is read from
        ' beside the program, not from the working directory.
        Dim path As String = thisAssembly.Location
        Dim configurationFile As String = path

        configurationFile = System.IO.Path.GetDirectoryName(path)

        Dim fileInf As New System.IO.FileInfo(configurationFile & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument
        doc.Load(fileInf.FullName)

        Dim node As Xml.XmlNode
        ' doc("configuration")("Usuario") is the Usuario child of the root configuration element;
        ' if either element is absent the indexer returns Nothing and the For Each throws.
        For Each node In doc("configuration")("Usuario")
            ' Only add elements are read, so comments and other children are skipped. Each add
            ' must carry both key and value attributes, because GetNamedItem returns Nothing for a
            ' missing one and the .Value access then throws.
            If node.Name = "add" Then
                ' The key equal to the bare form name holds the window state: "1" maximizes, and
                ' any other value restores Normal.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized ' Maximiza la Ventana
                    Else
                        Me.WindowState = FormWindowState.Normal 'Deja al tamano original el Form
                    End If
                End If

                'Codigo necesario para el manejo de cambio de colores del formulario

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Colour keys are the form name followed by Color1 or Color2; a form named X,
                    ' for example, reads XColor1 and XColor2.
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                    ' Color1 is taken back from the control, so a later close saves the loaded
                    ' colour even when the user never changes it.
                    Color1 = TopLeftColor.Color.Name.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                    ' Same as Color1, for the bottom-right colour.
                    Color2 = BottomRightColor.Color.Name.ToString
                End If

                'Fin del Codigo necesario para el manejo de cambio de colores del formulario
            End If
        Next

        'FIN de carga de Configuraciones
    End Sub

    ''' <summary>
    ''' Writes the settings back into the same ElriVo.xml on every close. Only existing add nodes
    ''' are updated and none are created, so this form's state is saved only if the file already
    ''' holds its three keys. The folder of the executing assembly must be writable for doc.Save to
    ''' succeed.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Prepara archivo de Configuracion del usuario para grabar los datos
        Dim thisAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = thisAssembly.Location
        Dim configurationFile As String = path

        configurationFile = System.IO.Path.GetDirectoryName(path)

        ' Same path as Configuraciones, so the file read on load is the one overwritten here.
        Dim fileInf As New System.IO.FileInfo(configurationFile & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument
        doc.Load(fileInf.FullName)

        'Graba las Configuraciones
        Dim node As Xml.XmlNode
        ' Walks the same add elements as Configuraciones; a key that matches none of them leaves
        ' that setting untouched in the file.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized writes "1". A minimized form also stores "0", so it reopens
                    ' Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                'Codigo necesario para el manejo de cambio de colores del formulario

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold whatever Configuraciones or ColorChanged last
                    ' assigned; if neither ran, they are still Nothing.
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

            'Fin de carga de Configuraciones
        Next
        ' The whole document is saved on every close, whether or not any key matched.
        doc.Save(fileInf.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto. Escape (character 27) closes the form, which also
    ''' raises Closing and so saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Presionamos la tecla ESCAPE
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties every desde/hasta text box together with a description label, sets both dates to
    ''' today, puts focus on Fecha1 and checks three radio buttons.
    ''' </summary>
    Private Sub Limpiar()
        'Proceso de limpieza de Variables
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

        ' Both dates start as today, in the current culture's short date format.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        Fecha1.Focus()
        ' Of the horario buttons, ArmarCondicion reads only FlatRadioButton10 and
        ' FlatRadioButton11, and it adds no horario filter unless one of those is checked.
        FlatRadioButton9.Checked = True
        FlatRadioButton4.Checked = True
        FlatRadioButton12.Checked = True
    End Sub

    ''' <summary>
    ''' Runs first on Load. It creates the two ZONA tables, sets captions, access keys (the &amp;
    ''' marks) and tooltips, and attaches Salir to the form's KeyPress.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")

        DtZona2 = New DataTable("ZONA")

        Label17.Text = "Desde Zona"
        Label15.Text = "Hasta Zona"
        Label5.Text = "Desde Fecha"
        Label23.Text = "Hasta Fecha"
        Label34.Text = "Desde Zona Impositiva"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' AddHandler attaches again on every call, so Texto must run only once; a second call
        ' would make Salir run twice per key.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here. Texto labels the form and hooks Escape, Limpiar sets the default
        ' values, and Configuraciones runs last so the stored window state and colours override
        ' the designer's values.
        Texto()
        Limpiar()

        'Asigna los eventos a todos los Textbox del formulario
        AsignarEventos(Me)

        Configuraciones()

    End Sub
#End Region

#Region "Proceso principal del Formulario"

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion and the report run only when Validaciones returns True. condicion is
        ' rebuilt on every click, so the report never reuses an older filter.
        If Validaciones() = True Then

            ArmarCondicion()
            infRangoConsultaCobranzaMes()

        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Only characters found in StringCadena pass; any other key is cleared to 0 and swallowed.
    ''' Enter moves to TextBox2, and an asterisk (42) opens the client lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves focus only if StringCadena contains the Enter character; otherwise the
            ' key was already cleared above and this branch is never reached.
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox2.Focus()
            End If
        End If
        ' The lookup opens only if '*' itself is in StringCadena, because a rejected key has
        ' already become 0 by this point.
        If KeyAscii = 42 Then
            'Buscar tabla Cliente
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", _
            "NOMBRE", "Nombre", _
            "NUMCEDULA", "DNI", _
            "RUC", "RUC", _
            "FECHAINGRESO", "Fecha de Ingreso", _
            "")
            ' A non-zero Campo_clave_tablas means a row was chosen. Its key goes to Tag and its
            ' number to Text, and the description is built from APELLIDO and NOMBRE with
            ' funcion.Descripcion_Tabla instead of being taken from Campo_descripcion_tablas.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            ' Clearing the key keeps the asterisk itself out of the box.
            KeyAscii = 0
        End If
        ' A handled KeyPress never reaches the text box, so rejected and lookup keys leave the
        ' text unchanged.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter and lookup as TextBox1, for the hasta client. Enter jumps to TextBox13, the
    ''' desde zone.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox13.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Cliente
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", _
            "NOMBRE", "Nombre", _
            "NUMCEDULA", "DNI", _
            "RUC", "RUC", _
            "FECHAINGRESO", "Fecha de Ingreso", _
            "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde zone. Enter moves to TextBox14, and '*' searches ZONA and takes the description
    ''' straight from Campo_descripcion_tablas.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox14.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Zona
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Hasta zone over ZONA; Enter goes on to TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Zona
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Desde city over CIUDAD. Enter goes to TextBox8, the desde cobrador, not to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Ciudad
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Hasta city over CIUDAD; Enter continues with TextBox4, the desde client type.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Ciudad
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Desde client type over TIPOCLIENTE; Enter leads to TextBox3.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Tipo de Cliente
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Hasta client type; Enter leads to TextBox11, the desde price list.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox11.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", _
                         "", "", _
                         "", "", _
                         "", "", _
                         "", "", "")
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
    ''' Desde price list over TIPOLISTA; Enter leads to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Lista de Precios (TipoLista)
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Hasta price list; Enter leads to TextBox6, the desde seller.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Lista de Precios (TipoLista)
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Desde seller over VENDEDOR; Enter leads to TextBox5.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Vendedor
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Hasta seller; Enter joins the chain at TextBox8, the same box the desde city reaches.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Vendedor
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Desde cobrador. This is the only text-box range that ArmarCondicion turns into SQL, as
    ''' CO.NUMCOBRADOR. Enter leads to TextBox7.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Cobrador
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Hasta cobrador. Enter leads to Fecha1, so TextBox10 and TextBox9 are not reached through the
    ''' Enter chain from here.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Cobrador
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Date boxes have no StringCadena filter. Enter moves on, and '*' shows the control's own
    ''' Mensaje text without marking the key handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Windows.Forms.Keys.Enter Then Fecha2.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' Enter from Fecha2 lands on cmdMostrar, so a further Enter presses the button.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Windows.Forms.Keys.Enter Then cmdMostrar.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Arrow keys walk the same order as Enter in both directions. Up from TextBox1, the first box,
    ''' wraps round to Fecha2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to the desde client and Down goes to the desde zone.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to the desde city, the next box in the Enter chain.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down follows the Enter chain to TextBox8, bypassing TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox15 and Down to TextBox4, matching the Enter chain from here on.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TextBox15, the box whose Enter leads here.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows move to Fecha2, and Fecha2_KeyDown sends both back, so the arrows toggle within
    ''' the date pair.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the box, its text goes with Label6, the NUMCLIENTE column, the CLIENTES table and
    ''' the same APELLIDO NOMBRE expression used by the lookup to funcion.descripcion_rango, and
    ''' Mensaje receives whatever string it returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Client type boxes use NUMTIPOCLIENTE and DESTIPOCLIENTE, with Label8 as desde and Label7 as
    ''' hasta, in the same order these labels reach the report.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Price list boxes fill Label27 and Label28 from TIPOLISTA.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Seller boxes fill Label13 as desde and Label12 as hasta from VENDEDOR.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Cobrador boxes fill Label19 and Label18. The report still gets the typed numbers through
    ''' condicion as well.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Zone boxes fill Label29 and Label30, which are passed to the report in that order.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' City boxes fill Label31 and Label32 from CIUDAD.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub

    ''' <summary>
    ''' After validation a date box reports its own Mensaje text, the same text '*' shows.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Checks only the client pair, and only when both boxes are filled; every other range goes to
    ''' the report as typed.
    ''' </summary>
    Public Function Validaciones() As Boolean
        Dim res As Boolean = True
        'Validar rangos Texbox
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' The comparison is between strings, so "10" counts as less than "9". Desde 9 with
            ' Hasta 10 is therefore rejected, and so is Desde 2 with Hasta 10.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                ' Focus returns to the hasta box for correction. res is never set to False, so
                ' every other path returns True.
                Return False
            End If
        End If
        Return res
    End Function

    ''' <summary>
    ''' Starts from an empty string each time, so repeated clicks do not pile up conditions. Every
    ''' fragment begins with AND and uses the aliases CO and V, so the result fits only after an
    ''' existing condition on those aliases.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        'Cobrador/Desde-Hasta (Textbox)
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            ' Single quotes typed in a box are doubled, so a value like a'b stays inside the SQL
            ' literal. The three blocks cover both bounds, desde only and hasta only, and an empty
            ' bound leaves that side open.
            condicion = condicion + "AND CO.NUMCOBRADOR >= '" & Replace(TextBox8.Text, "'", "''") & "' AND CO.NUMCOBRADOR <= '" & Replace(TextBox7.Text, "'", "''") & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then
            condicion = condicion + "AND CO.NUMCOBRADOR >= '" & Replace(TextBox8.Text, "'", "''") & "'"
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion + "AND CO.NUMCOBRADOR <= '" & Replace(TextBox7.Text, "'", "''") & "' "
        End If

        'Fecha/Desde-Hasta (Textbox)
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The desde date starts at 00:00:00 and the hasta date ends at 23:59:59, so the whole
            ' hasta day is included; with both dates the same, exactly that day is covered.
            condicion = condicion + "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CAST(CO.FECHACOBRO AS DATETIME) <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        'Horario Cobrador (Radiobutton)
        If FlatRadioButton10.Checked = True Then
            ' FlatRadioButton10 adds horario 1 and FlatRadioButton11 adds horario 2; any other
            ' choice adds no horario filter.
            condicion = condicion & "AND V.HORARIO = 1 "
        End If
        If FlatRadioButton11.Checked = True Then
            condicion = condicion & "AND V.HORARIO = 2 "
        End If

    End Sub

    Private Sub infRangoConsultaCobranzaMes()
        ' A new viewer and a new report object are created on each call, so every Mostrar opens
        ' another window.
        Ver = New VerInformes
        reporte = New Reportes.infConsultaCobranzasdelMes
        ' Only the cobrador numbers, dates and horario enter condicion. The query also receives
        ' description labels for each pair in this order: clients, sellers, cobradores, client
        ' types, the two dates, zones, RUBROCLIENTE (Label24 then Label21) and price lists.
        orden = ""

        'tipo para el informe
        'tipo = 0 Solo Nro del Recibo (Sin detalle de Facturas)
        'tipo = 1 Recibo y Facturas
        'tipo = 2 Recibo y Comprobantes que no son Factruras
        'tipo = 3 Solo Facturas aplicadas a Recibos
        'tipo = 4 Solo Facturas no aplicadas a Recibos (Desaplicacion)
        reporte.SetDataSource(informe.infConsultaCobranzasMes(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo))
        ' Hides the viewer's group tree panel. The viewer then opens maximized and non-modal, so
        ' this form stays usable for another query.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Rubro boxes: TextBox10 fills Label24 and TextBox9 fills Label21, and the report receives
    ''' Label24 before Label21.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Desde rubro over RUBROCLIENTE; Enter leads to TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Rubro de Cliente
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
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
    ''' Hasta rubro; Enter leads to Fecha1, like the hasta cobrador.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Verificamos la tecla presionada (Rango)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Windows.Forms.Keys.Enter Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Buscar tabla Rubro de Cliente
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", _
                        "", "", _
                        "", "", _
                        "", "", _
                        "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox7, the hasta cobrador, so with the arrow keys the rubro pair sits between
    ''' the cobradores and the dates.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' sender is late-bound, so one handler serves both date boxes. The caret position is stored in
    ''' a String and compared with numbers. With the caret at 2 the characters at 3 and 4 are
    ''' selected, and at 5 the four characters from 6, which fits text laid out as two digits,
    ''' separator, two digits, separator, four digits.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged, Fecha1.TextChanged
        Dim posicion As String = sender.SelectionStart
        Select Case posicion
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus, Fecha1.GotFocus
        ' Entering a date box selects its first two characters, so typing replaces the first date
        ' field at once.
        sender.Select(0, 2)
    End Sub

#End Region

End Class
End Namespace
