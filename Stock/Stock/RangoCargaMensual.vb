' Builds the request for a monthly load-control report from Desde/Hasta filter pairs and shows the
' report in a viewer window. On load, Texto sets captions, Limpiar resets the filters, and
' Configuraciones applies the saved window state and gradient colours from ElriVo.xml; _Closing
' writes the same three keys back. Each code box accepts only characters found in StringCadena and
' opens a table lookup on '*'. When focus leaves a box, its Validated handler fills the
' description label through funcion.descripcion_rango. On Mostrar, Validaciones runs first, then
' ArmarCondicion writes the SQL filter into condicion, and infRangoCargaMensual picks grouping and
' sort order and hands labels, dates, condicion and orden to Informe.infControlCargaMensual.
Namespace Stock
Partial Class RangoCargaMensual

    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' Grouping code sent to the report, set in infRangoCargaMensual: 0 with no grouping column,
    ''' then 1 to 5 for NUMVENDEDOR, NUMZONA, NUMRUBROCLIENTE, NUMTIPOCLIENTE and NUMCIUDAD. As a
    ''' field it keeps its last value between runs when none of those buttons is checked.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' SQL filter text that ArmarCondicion rebuilds from empty on every Mostrar click; each
    ''' fragment starts with AND, and it stays empty when no filter applies.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Column list built by infRangoCargaMensual: an optional grouping column, a comma and space,
    ''' then exactly one client column.
    ''' </summary>
    Dim orden As String
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Either picker raises this handler, and both colours are captured. Color1 and
    ''' Color2 are assigned only here, and _Closing writes them to the file as they stand.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground redraws the gradient with the newly picked colour.
        Me.Refresh()

        ' Name is the text that Funcion.AColor reads back in Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient, TopLeftColor at the upper left and
    ''' BottomRightColor at the lower right, stretched over the current client area. The base method
    ''' is not called, so nothing else is painted underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim backBrush As Brush

        ' LinearGradientBrush throws when the rectangle has zero width or height, as a minimised
        ' client area can. The empty Catch then skips painting, and backBrush stays Nothing.
        Try
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Keeps Dispose from running when the constructor threw and no brush exists.
            If Not backBrush Is Nothing Then
                backBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient spans the whole client rectangle, so any size change needs a full repaint.
        ' Without it only newly exposed strips would be drawn, and the colour bands would no
        ' longer line up.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly and applies this form's entries under
    ''' configuration/Usuario. Nothing is caught here, so a missing file, element or attribute
    ''' raises an exception out of _Load. An absent entry leaves the designer value. When a key
    ''' repeats, the last one read wins.
    ''' </summary>
    Private Sub Configuraciones()
        '---------------------------------------------------------------------------------------------------------------------
        'KEY         = Nombre del Formulario
        'VALUE       = 0 → El Formulario no se abre Maximizado 
        '              1 → El Formulario se abre Maximizado
        '-------------------------------------------------------------------------------------------------
        'KEY         = Nombre del Formulario + color1
        'VALUE       = Color     Para Degrade Superior Izquierdo
        '-------------------------------------------------------------------------------------------------
        'KEY         = Nombre del Formulario + color2
        'VALUE       = Color     Para Degrade Inferior Derecho
        '---------------------------------------------------------------------------------------------------------------------
        'SI SE AGREGA O SE VA A MODIFICAR ALGúN KEY DEBERA SER TAMBIEN MODIFICADO DENTRO DEL METODO
        ' Configuraciones() DEL LISTADO DE FORMULARIO (MANTENIMIENTO DE KEYS PERSONALIZADOS)

        Dim Raiz As System.Xml.XmlNode
        ' The file is looked up in the folder that holds the executing assembly, not the working
        ' directory, so ElriVo.xml must sit beside the program.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strRutaEXE As String = Asm.Location
        Dim strNombreArchivoXML As String = strRutaEXE
        Dim strSubNombreArchivoXML As String = System.IO.Path.GetDirectoryName(strRutaEXE)
        Dim fiNombreArchivoXML As System.IO.FileInfo
        fiNombreArchivoXML = New System.IO.FileInfo(strSubNombreArchivoXML & "\ElriVo.xml")
        Dim xmlDatos As New System.Xml.XmlDocument
        xmlDatos.Load(fiNombreArchivoXML.FullName)
        ' Item returns the first child element with that name, so only the first Usuario under
        ' configuration is read. Other child nodes, such as XML comments, fail the Name test below
        ' and are skipped.
        For Each Raiz In xmlDatos.Item("configuration").Item("Usuario")
            If Raiz.Name = "add" Then
                'Verifica para que la configuracion sea para el usuario activo logueado.
                If Raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximises; "0", an empty value or any other text
                    ' leaves the form Normal.
                    If Raiz.Attributes.GetNamedItem("value").Value = "1" Then
                        ' Si dice 1 el formulario se abre maximizado.
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        ' Si no uno cero el formulario se abre Normal.
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Para que el formulario se muestre con el color que el usuario quiere
                If Raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(Raiz.Attributes.GetNamedItem("value").Value.ToString)
                End If
                ' Para que el formulario se muestre con el color que el usuario quiere
                If Raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(Raiz.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the form's current window state and the captured colours into the same entries
    ''' Configuraciones reads. Only add entries already in the file are updated; a missing key is
    ''' not created, yet the document is saved in every case. A failure while loading, finding
    ''' Usuario or saving leaves the handler by exception.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Raiz As System.Xml.XmlNode
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strRutaEXE As String = Asm.Location
        Dim strNombreArchivoXML As String = strRutaEXE
        Dim strSubNombreArchivoXML As String = System.IO.Path.GetDirectoryName(strRutaEXE)
        Dim fiNombreArchivoXML As System.IO.FileInfo
        fiNombreArchivoXML = New System.IO.FileInfo(strSubNombreArchivoXML & "\ElriVo.xml")
        Dim xmlDatos As New System.Xml.XmlDocument
        ' The file is loaded again at close, so entries this form does not touch keep whatever the
        ' file holds at that moment.
        xmlDatos.Load(fiNombreArchivoXML.FullName)

        For Each Raiz In xmlDatos.Item("configuration").Item("Usuario")
            If Raiz.Name = "add" Then
                'Verifica para que la configuracion sea para el usuario activo logueado.
                If Raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Minimized and Normal both store "0", so a form closed while minimised
                    ' reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Raiz.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Raiz.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Para que el formulario se muestre con el color que el usuario quiere
                If Raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored text is Color.Name: a known colour gives its name, such as Red,
                    ' and any other colour gives its ARGB value in hex.
                    Raiz.Attributes.GetNamedItem("value").Value = Color1
                End If
                ' Para que el formulario se muestre con el color que el usuario quiere
                If Raiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Raiz.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, and entries for other forms are written back as loaded.
        xmlDatos.Save(fiNombreArchivoXML.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character 27 is Esc, which closes the form and so
    ''' also runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Clears every Desde/Hasta pair and the description labels beside them. The labels matter
    ''' beyond display, because infRangoCargaMensual passes label texts, not the typed codes, to the
    ''' report.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = "" ' Cliente Desde
        TextBox2.Text = "" ' Cliente Hasta
        Label6.Text = "" : Label10.Text = ""

        TextBox4.Text = "" ' Tipo de Cliente Desde
        TextBox3.Text = "" ' Tipo de Cliente Hasta
        Label8.Text = "" : Label7.Text = ""

        TextBox6.Text = "" ' Sucursal Desde
        TextBox5.Text = "" ' Sucursal Hasta
        Label13.Text = "" : Label12.Text = ""

        TextBox8.Text = "" ' Cobrador Desde
        TextBox7.Text = "" ' Cobrador Hasta
        Label19.Text = "" : Label18.Text = ""

        TextBox10.Text = "" ' Rubro Desde
        TextBox9.Text = "" ' Rubro Hasta
        Label21.Text = "" : Label24.Text = ""

        TextBox11.Text = "" ' Lista de Precios Desde
        TextBox12.Text = "" ' Lista de Precios Hasta
        Label27.Text = "" : Label28.Text = ""

        TextBox13.Text = "" ' Zona Impositiva Desde
        TextBox14.Text = "" ' Zona Impositiva Hasta
        Label29.Text = "" : Label30.Text = ""

        TextBox15.Text = "" ' Ciudad Desde
        TextBox16.Text = "" ' Ciudad Hasta
        Label31.Text = "" : Label32.Text = ""

        RadioButton1.Checked = True

        ' ResetText clears both date controls, then Text is set from Now.ToShortDateString in the
        ' current culture's short format, so both date bounds start on today.
        Fecha1.ResetText() ' Fecha Desde
        Fecha2.ResetText() ' Fecha Hasta
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        Fecha1.Focus()

    End Sub
    ''' <summary>
    ''' Sets the captions, tooltips and Esc handling, and creates the two empty tables named ZONA.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")
        Label11.Text = "Desde Rendidor"
        Label9.Text = "Hasta Rendidor"
        Label5.Text = " Desde Fecha"
        Label23.Text = "Hasta Fecha"
        Label34.Text = "Desde Zona Impositiva"
        Label33.Text = "Hasta Zona Impositiva"

        RadioButton1.Text = "Todos"
        RadioButton2.Text = "Contado"
        RadioButton3.Text = "Crédito"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' Salir is attached with AddHandler here rather than with Handles, so Esc closes the form
        ' only after _Load has run Texto.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order: captions first, then default filter values, then AsignarEventos over the form, then
    ''' the saved XML settings, which may override the designer's window state and colours. An
    ''' exception from Configuraciones ends the handler before Fecha1 gets focus.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Fecha1.Focus()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        ' A False result from Validaciones opens no report and leaves condicion as the previous
        ' run built it.
        If Validaciones() Then
            ArmarCondicion()
            infRangoCargaMensual()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        ' Only the filter fields are reset; the grouping and sort radio buttons keep their current
        ' choice.
        Limpiar()
    End Sub

#Region "Validando campos..."

    ''' <summary>
    ''' Client Desde box. A key not found in StringCadena is zeroed and swallowed through e.Handled.
    ''' Enter moves to TextBox2, and '*' (42) opens the CLIENTES lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        ' This filter runs first, so the '*' lookup below fires only if StringCadena itself
        ' contains '*'; otherwise KeyAscii is already 0 when it is tested.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            ' Campo_clave_tablas is 0 when the lookup closes without a choice, and the box is then
            ' left unchanged. A choice stores the key in Tag and the visible number in Text.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' The client description is fetched separately, as surname and name trimmed and
                ' joined by a space, instead of using Campo_descripcion_tablas as the other
                ' lookups do.
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            ' Zeroing KeyAscii keeps the '*' itself from being typed into the box.
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter on the last client box focuses cmdMostrar, so a second Enter presses the
            ' button.
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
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
    ''' Zona Impositiva Desde follows the same filter and lookup pattern over ZONA, but its label
    ''' takes Campo_descripcion_tablas from the lookup. Enter continues to TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox14.Focus()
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
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter from Zona Hasta jumps into the city pair at TextBox15.
            If KeyAscii = 13 Then TextBox15.Focus()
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
    ''' Ciudad Desde, looked up in CIUDAD; this pair becomes the CU.NUMCIUDAD bounds in
    ''' ArmarCondicion.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox16.Focus()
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
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Ciudad Hasta ends its Enter chain at cmdMostrar, where a further Enter presses the
            ' button.
            If KeyAscii = 13 Then cmdMostrar.Focus()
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
    ''' Tipo de Cliente Desde, looked up in TIPOCLIENTE. Enter passes through TextBox3, then on to
    ''' the price-list pair.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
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
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox11.Focus()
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
    ''' Lista de Precios Desde, looked up in TIPOLISTA; Enter moves to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox12.Focus()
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
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter from Lista Hasta moves to the branch pair at TextBox6.
            If KeyAscii = 13 Then TextBox6.Focus()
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
    ''' Sucursal Desde, looked up in SUCURSAL_COB; this pair becomes the SCO.NUMSUCURSALCOB bounds
    ''' in ArmarCondicion.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter from Sucursal Hasta skips to the city pair at TextBox15.
            If KeyAscii = 13 Then TextBox15.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Cobrador Desde, looked up in COBRADOR; Enter moves to TextBox7.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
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
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter from Cobrador Hasta continues to TextBox15.
            If KeyAscii = 13 Then TextBox15.Focus()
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
    ''' Enter copies the Desde date into Hasta before moving there, so a one-day range needs only
    ''' one entry. '*' passes the control's own Mensaje text to Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Text = Fecha1.Text
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        ' Enter from the Hasta date leads on to the branch Desde box.
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje, Nothing)
    End Sub


#End Region

#Region "Validando campos..."
    ''' <summary>
    ''' Up and Down move between fields, and e.Handled keeps the control from also acting on the
    ''' arrow key. TextBox1 sits between Fecha2 above and TextBox2 below.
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
                ' Down from client Hasta leads into the zona pair.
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
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from Ciudad Desde goes back to Sucursal Hasta, not to the zona pair that
                ' leads here with Down.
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
                Fecha1.Focus()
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
                Fecha2.Focus()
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
                Fecha1.Focus()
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
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down links Fecha1, Fecha2, TextBox6, TextBox5, TextBox15, TextBox16 and back to Fecha1 in a
    ''' loop, and Up walks the same loop in reverse. Every other box's arrows lead into this loop,
    ''' but no arrow inside it leads out.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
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
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

#Region "Validando Rangos..."

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' When focus leaves the box, descripcion_rango receives the box, its label, the number
        ' column, the table, the description expression and EmpCodigo. Whatever text it returns is
        ' passed on to Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The remaining pairs follow the same pattern, each with its own table, number column and
        ' description column.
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
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo), Nothing)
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

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date controls supply their own message text after validation.
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Only the client pair is checked. The test is a String comparison, so codes order as text:
    ''' Desde "9" with Hasta "10" gives "10" &lt; "9" as True and returns False, while "09" and "10"
    ''' pass. An empty box on either side skips the test.
    ''' </summary>
    Function Validaciones() As Boolean
        ' Si los dos clientes estan cargados verificamos que el ultimo sea mayor o igual al primero
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        Return True 'Si pasa todas las verificaciones
    End Function
#End Region

    ''' <summary>
    ''' Builds condicion from the city range, date range, branch range and payment mode. An empty
    ''' bound drops that side: TextBox15 = 3 with TextBox16 empty yields AND CU.NUMCIUDAD &gt;= '3'.
    ''' The other filter pairs become no condition here and reach the report only as label texts.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        ' Single quotes typed into a code are doubled, so the value stays inside its SQL string
        ' literal.
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then condicion += "AND CU.NUMCIUDAD >= '" & TextBox15.Text.Replace("'", "''") & "' AND CU.NUMCIUDAD <= '" & TextBox16.Text.Replace("'", "''") & "' "
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then condicion += "AND CU.NUMCIUDAD >= '" & TextBox15.Text.Replace("'", "''") & "'"
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then condicion += "AND CU.NUMCIUDAD <= '" & TextBox16.Text.Replace("'", "''") & "' "

        ' Dates are widened to whole days. The Desde bound starts at 00:00:00 and the Hasta bound
        ' ends at 23:59:59 of its day, so both end days are included.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then condicion += "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CAST(V.FECHAVENTA AS DATETIME) <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        If Not Fecha1.FechaCadena = "" And Fecha2.FechaCadena = "" Then condicion += "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then condicion += "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "

        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then condicion += "AND SCO.NUMSUCURSALCOB >= '" & TextBox6.Text.Replace("'", "''") & "' AND SCO.NUMSUCURSALCOB <= '" & TextBox5.Text.Replace("'", "''") & "' "
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then condicion += "AND SCO.NUMSUCURSALCOB >= '" & TextBox6.Text.Replace("'", "''") & "'"
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then condicion += "AND SCO.NUMSUCURSALCOB <= '" & TextBox5.Text.Replace("'", "''") & "' "

        If RadioButton2.Checked Then
            condicion += "AND V.MODALIDADPAGO = 0 "
        ElseIf RadioButton3.Checked Then
            condicion += "AND V.MODALIDADPAGO = 1 "
        End If

    End Sub

    ''' <summary>
    ''' Creates a new viewer and report object on every run. Each grouping button test below
    ''' overwrites orden and tipo, so if more than one were checked the last one wins. The sort
    ''' buttons then append one client column.
    ''' </summary>
    Private Sub infRangoCargaMensual()

        Ver = New VerInformes


        reporte = New Reportes.infControlCargaMens

        orden = ""
        If FlatRadioButton1.Checked Then tipo = 0
        If FlatRadioButton2.Checked Then
            orden = "NUMVENDEDOR"
            tipo = 1
        End If

        If FlatRadioButton3.Checked Then
            orden = "NUMZONA"
            tipo = 2
        End If

        If FlatRadioButton7.Checked Then
            orden = "NUMRUBROCLIENTE"
            tipo = 3
        End If

        If FlatRadioButton8.Checked Then
            orden = "NUMTIPOCLIENTE"
            tipo = 4
        End If

        If FlatRadioButton9.Checked Then
            orden = "NUMCIUDAD"
            tipo = 5
        End If

        ' The comma is added only after a grouping column. For example, FlatRadioButton3 with
        ' FlatRadioButton5 gives orden "NUMZONA, NOMBRE" and tipo 2, while FlatRadioButton1 with
        ' neither sort button gives "DESCLIENTE" and tipo 0.
        If orden <> "" Then orden += ", "

        If FlatRadioButton4.Checked Then
            orden += "ORDENCLIENTE"

        ElseIf FlatRadioButton5.Checked Then
            orden += "NOMBRE"
        Else
            orden += "DESCLIENTE"

        End If

        ' Filter ranges go in as the description label texts filled by the lookups and Validated
        ' handlers, in Desde/Hasta pairs, followed by the two FechaCadena values, condicion,
        ' orden, tipo and the text MENSUAL. The rubro pair is passed as Label24 then Label21, the
        ' labels of TextBox10 then TextBox9.
        reporte.SetDataSource(Informe.infControlCargaMensual(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo, "MENSUAL"))

        ' The group tree is hidden and the viewer opens maximised. Show returns at once, so each
        ' click leaves another viewer window open.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' Rubro Desde fills Label24, which is passed to the report as the rubro Desde text.
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Rubro Desde key handling over RUBROCLIENTE; Enter moves to TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox9.Focus()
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
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter from Rubro Hasta wraps to Fecha1.
            If KeyAscii = 13 Then Fecha1.Focus()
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
                ' Up from Rubro Desde goes to TextBox7, so the cobrador and rubro pairs chain
                ' together.
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Selecting the existing text on entry lets a new code replace it by typing; empty boxes are
    ''' skipped. Only the branch and city boxes are wired to this handler.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.GotFocus, TextBox16.GotFocus, TextBox5.GotFocus, TextBox6.GotFocus
        Dim caja As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        If caja.Text.Length > 0 Then
            caja.SelectAll()
        End If
    End Sub
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged, Fecha1.TextChanged
        ' sender is late-bound, and SelectionStart is turned into a String and compared back to
        ' numbers, so only caret positions exactly 2 and 5 act. At 2 the selection jumps to the
        ' two characters at 3-4, and at 5 to the four characters at 6-9, stepping through a two,
        ' two, four layout.
        Dim init As String = sender.SelectionStart
        Dim S As String = init
        Select Case S
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus, Fecha1.GotFocus
        ' Entering either date control selects its first two characters, so typing replaces that
        ' segment and TextChanged then moves the selection on.
        sender.select(0, 2)
    End Sub
End Class
End Namespace
