' Lets the user choose ranges of products, of three grouping levels and of entry date, plus a sort
' order and grouping breaks, then builds SQL condition and ordering fragments and opens the
' infTomaInventario report in a maximized viewer. On load, Texto sets the captions, Limpiar resets
' the inputs, and Configuraciones restores the window state and gradient colours from ElriVo.xml,
' which _Closing writes back. Each code box filters keys, opens a table search on '*', and moves
' on with Enter or the arrow keys, while its Validated handler looks up the description. Clicking
' Mostrar runs Validaciones, ArmarCondicion and ArmarOrden in that order. infRangoProducto then
' reads the condicion, orden and tipo fields that those two leave behind.
Namespace Stock
Partial Public Class TomaInventario
    Dim i As Integer
    ''' <summary>
    ''' SQL filter text rebuilt by ArmarCondicion on each Mostrar click. It is empty when no range
    ''' is set; otherwise it is a run of clauses that each start with AND.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort text from ArmarOrden. It holds a column name with a leading space, or with a leading
    ''' comma when any grouping break is checked, and is empty if no combo item matches.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Set by ArmarOrden to 0 for alphabetical order and 1 for numeric order, then passed to the
    ''' report query.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names captured in ColorChanged and written to ElriVo.xml by _Closing. They stay
    ''' Nothing until a ColorChanged event has fired.
    ''' </summary>
    Dim Color1, Color2 As String

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Both colours are stored as their Color.Name text, the same form that Configuraciones reads
    ''' back with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Redraw this form, since it has a gradient background and
        ' one of the two colors has changed.
        Me.Refresh()

        ' Keep the selected colors to save them when the form closes.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from TopLeftColor to
    ''' BottomRightColor. The base method is not called because the fill already covers everything.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Drawing.Brush
        Try
            ' The brush constructor throws when the rectangle has zero width or height, as with a
            ' minimized form. In that case the empty Catch leaves the background unpainted for
            ' that pass.
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' Disposing in Finally releases the GDI+ brush even when FillRectangle fails.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole client size, so a resize changes every pixel, not
    ''' just the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Force the form to redraw it gradient background
        ' when the form's size or state has changed.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This reads the form's window state and gradient colours from ElriVo.xml, in the folder of
    ''' the running assembly. Keys are the form name, the form name plus "Color1", and the form name
    ''' plus "Color2".
    ''' </summary>
    Private Sub Configuraciones()
        ' Restore any settings saved from the last time the application was run.
        ' Create path and file name strings.
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strAssemblyFile As String = myAssembly.Location
        Dim strPath As String
        strPath = strAssemblyFile
        strPath = System.IO.Path.GetDirectoryName(strAssemblyFile)
        ' ElriVo.xml must exist beside the running assembly. Load throws otherwise, and nothing
        ' here catches it, so the exception propagates out through _Load.
        Dim fiArchivo As New System.IO.FileInfo(strPath & "\ElriVo.xml")
        Dim xmlDocumento As New System.Xml.XmlDocument
        xmlDocumento.Load(fiArchivo.FullName)
        Dim xmlNodo As System.Xml.XmlNode

        ' Walks the direct children of configuration/Usuario. Every add element is expected to
        ' carry both a key and a value attribute.
        For Each xmlNodo In xmlDocumento.Item("configuration").Item("Usuario")
            If xmlNodo.Name = "add" Then
                ' Try to restore each control.
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the value "1" maximizes the form; "0" or any other value gives the
                    ' normal state.
                    If xmlNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName resolves the stored name, so "SteelBlue" gives that known
                    ' colour.
                    Me.TopLeftColor.Color = Color.FromName(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs while the form is closing and before it is disposed, so WindowState and the colour
    ''' fields still hold the values to persist.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Save any settings to the configuration file.
        ' Create path and file name strings.
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strAssemblyFile As String = myAssembly.Location
        Dim strPath As String
        strPath = strAssemblyFile
        strPath = System.IO.Path.GetDirectoryName(strAssemblyFile)
        Dim fiArchivo As New System.IO.FileInfo(strPath & "\ElriVo.xml")
        Dim xmlDocumento As New System.Xml.XmlDocument
        xmlDocumento.Load(fiArchivo.FullName)
        Dim xmlNodo As System.Xml.XmlNode

        ' Only existing add entries are updated. If this form has no entry for a key, nothing is
        ' created for it.
        For Each xmlNodo In xmlDocumento.Item("configuration").Item("Usuario")
            If xmlNodo.Name = "add" Then
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized and normal both store "0", so a form closed while minimized
                    ' reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are filled only by ColorChanged, so these entries receive
                    ' whatever that handler last recorded.
                    xmlNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file at the same path. A read-only or missing file makes Load
        ' or Save throw from inside this handler.
        xmlDocumento.Save(fiArchivo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto rather than through Handles. Esc (character 27)
    ''' closes the form, which raises Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub

#End Region
    ''' <summary>
    ''' Returns the form to its starting state. It empties all eight code boxes and their
    ''' description labels, resets both dates, reloads the sort list and selects its first item. It
    ''' also checks the title box and all three grouping breaks, selects alphabetical order and
    ''' focuses the first product box.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()
        Try
            ' cargarcombobox clears the list before adding, so repeated calls of Limpiar do not
            ' duplicate the three items. Index 0 is then CODIGO.
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception

        End Try
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = True
        FlatCheckBox4.Checked = True
        RadioButton1.Checked = True

        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets every caption and tooltip. The grouping-level captions come from PRODUCTO1, PRODUCTO2
    ''' and PRODUCTO3, so the same names appear on the range labels and on the break checkboxes.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label41.Text = "Desde Fecha Ingreso"
        Label43.Text = "Hasta Fecha Ingreso"
        Label45.Text = "Orden"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        GroupBox1.Text = "Corte por"
        FlatCheckBox2.Text = PRODUCTO1
        FlatCheckBox3.Text = PRODUCTO2
        FlatCheckBox4.Text = PRODUCTO3

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' Every further call of Texto would attach Salir again, so this runs only from _Load.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub


    ''' <summary>
    ''' Configuraciones runs last so that the saved window state and colours override whatever the
    ''' earlier steps set. If ElriVo.xml cannot be loaded, its exception ends this handler after the
    ''' form has already been cleared.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Validation comes first, so an inverted range opens no report. ArmarCondicion and ArmarOrden
    ''' must run before infRangoProducto, which reads the condicion, orden and tipo fields they
    ''' fill.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            infRangoProducto()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is discarded by setting KeyAscii to 0 and marking
    ''' the event handled. Enter moves to TextBox2, and '*' (42) opens the product search and
    ''' swallows the asterisk. Both work only if StringCadena contains those characters, because
    ''' otherwise KeyAscii is already 0 when they are tested.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            ' Only a nonzero Campo_clave_tablas after Buscar_Tabla copies the key into Tag, the
            ' number into Text and the description into Label2. Zero leaves all three as they
            ' were.
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Setting Handled keeps the discarded character, including '*', out of the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filtering as TextBox1, for the upper product code. Enter goes to TextBox3, and '*'
    ''' fills TextBox2, its Tag and Label4 from the product search.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the first grouping level. '*' searches FAMILIA by NUMFAMILIA and fills
    ''' TextBox3, its Tag and Label6, and Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper FAMILIA bound. The search result goes to TextBox4 and Label8, and Enter moves to
    ''' TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Lower bound of the second level, searched in LINEA. Results go to TextBox5 and Label10, and
    ''' Enter moves to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper LINEA bound, written into TextBox6 and Label12. Enter moves on to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the third level, searched in RUBRO. Results go to TextBox7 and Label14, and
    ''' Enter moves to TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper RUBRO bound, written into TextBox8 and Label16. Enter leaves the code boxes for the
    ''' first date.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date boxes apply no character filter. Enter moves to Fecha2, and '*' shows the text of
    ''' Fecha1.Mensaje through Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)

            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the sort combo rather than back to the start. '*' shows Fecha2.Mensaje.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            FlatComboBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the Mostrar button, and '*' resets the sort to its first item, CODIGO.
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            FlatComboBox3.SelectedIndex = 0
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows walk a ring through the eight code boxes and the two dates. From here
    ''' Up wraps to Fecha2, and Fecha2's Down wraps back here. The sort combo is reached only with
    ''' Enter from Fecha2. Handled stops the arrow from also acting inside the box.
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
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
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the code boxes for Fecha1, matching the Enter path in TextBox8_KeyPress.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Down wraps to TextBox1, closing the ring that TextBox1_KeyDown starts.
    ''' </summary>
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
    ''' Validated fires once focus leaves the box and validation succeeds. The text returned by
    ''' descripcion_rango_producto for this box and Label2 is handed to Mensaje. The column argument
    ''' puts PRODUCTOACTIVO = 1 in front of CODIGOBARRA, whereas the grouping boxes pass only their
    ''' number column.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango_producto(TextBox1, Label2, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub


    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango_producto(TextBox2, Label4, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The grouping boxes call descripcion_rango with their level's number, table and
        ' description columns, here NUMFAMILIA, FAMILIA and DESFAMILIA, plus EmpCodigo.
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub


    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub


    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' The LINEA pair uses NUMLINEA and DESLINEA, with Label10 and Label12 as the description
        ' targets.
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The RUBRO pair uses NUMRUBRO and DESRUBRO, with Label14 and Label16 as the description
        ' targets.
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))

    End Sub
    ''' <summary>
    ''' Returns False at the first inverted range, after showing a message and focusing the upper
    ''' field. A range with one or both ends blank is never checked. Codes compare as strings, so
    ''' "A20" to "A10" is rejected while "A10" to "A20" passes.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        ' A blank FechaCadena marks an unset date. When both are set, the FechaDate values are
        ' compared, so equal dates pass.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value stays inside its SQL string literal; for example,
    ''' 12'A becomes 12''A.
    ''' </summary>
    Private Function TextoSql(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function

    ''' <summary>
    ''' Builds condicion from each pair of boxes: both ends give a closed range, one end gives an
    ''' open-ended bound, and neither adds nothing. Every fragment starts with AND, so the text must
    ''' follow a condition already present in the query, whose aliases must be P, F, L and R.
    ''' Example: TextBox1 "100" with TextBox2 empty adds AND P.CODIGOBARRA &gt;= '100'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & TextoSql(TextBox5.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & TextoSql(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        ' Dates are bounded to whole days, from 00:00:00 on the first date to 23:59:59 on the
        ' last. FechaCadena goes into the CAST unchanged, so its format must be one the database
        ' reads as a date.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND P.FECHAINGRESO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

    End Sub


    ''' <summary>
    ''' Picks the sort column from the combo text and records the order type in tipo. When any break
    ''' checkbox is checked, the column gets a leading comma so it can follow the break columns in a
    ''' sort list; otherwise it gets a leading space. With no item selected, SelectedItem is
    ''' Nothing, no Case matches and orden stays empty.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        ' Alphabetical order sorts the code by CODIGO, while numeric order uses ORDENCODIGO
        ' instead. DESCRIPCION and ORDENFECHAINGRESO are the same in both branches.
        If RadioButton1.Checked = True Then
            If FlatCheckBox2.Checked = False And FlatCheckBox3.Checked = False And FlatCheckBox4.Checked = False Then
                Select Case FlatComboBox3.SelectedItem
                    Case "CODIGO"
                        orden = " CODIGO"
                    Case "DESCRIPCION"
                        orden = " DESCRIPCION"
                    Case "FECHA DE INGRESO"
                        orden = " ORDENFECHAINGRESO"
                End Select
            Else
                Select Case FlatComboBox3.SelectedItem
                    Case "CODIGO"
                        orden = ", CODIGO"
                    Case "DESCRIPCION"
                        orden = ", DESCRIPCION"
                    Case "FECHA DE INGRESO"
                        orden = ", ORDENFECHAINGRESO"
                End Select
            End If
            tipo = 0
        Else
            If FlatCheckBox2.Checked = False And FlatCheckBox3.Checked = False And FlatCheckBox4.Checked = False Then
                Select Case FlatComboBox3.SelectedItem
                    Case "CODIGO"
                        orden = " ORDENCODIGO"
                    Case "DESCRIPCION"
                        orden = " DESCRIPCION"
                    Case "FECHA DE INGRESO"
                        orden = " ORDENFECHAINGRESO"
                End Select
            Else
                ' Example: numeric order with the FlatCheckBox2 break checked and CODIGO selected
                ' gives ", ORDENCODIGO" with tipo 1.
                Select Case FlatComboBox3.SelectedItem
                    Case "CODIGO"
                        orden = ", ORDENCODIGO"
                    Case "DESCRIPCION"
                        orden = ", DESCRIPCION"
                    Case "FECHA DE INGRESO"
                        orden = ", ORDENFECHAINGRESO"
                End Select
            End If
            tipo = 1
        End If


    End Sub

    ''' <summary>
    ''' Turns the title and break checkboxes into 0/1 flags. It passes them to
    ''' informe.infTomaInventario together with the description labels, the level captions, the raw
    ''' date strings, condicion, orden and tipo. The result becomes the data source of a new
    ''' infTomaInventario report.
    ''' </summary>
    Private Sub infRangoProducto()
        Dim intra As Byte

        If FlatCheckBox1.Checked = True Then
            intra = 1
        Else : intra = 0
        End If

        Dim corte1 As Byte
        Dim corte2 As Byte
        Dim corte3 As Byte

        If FlatCheckBox2.Checked = True Then
            corte1 = 1
        Else : corte1 = 0
        End If

        If FlatCheckBox3.Checked = True Then
            corte2 = 1
        Else : corte2 = 0
        End If

        If FlatCheckBox4.Checked = True Then
            corte3 = 1
        Else : corte3 = 0
        End If



        ' A new viewer and report are created on each click, so several reports can stay open at
        ' once. Show is modeless and returns immediately, leaving this form usable.
        Ver = New VerInformes
        reporte = New Reportes.infTomaInventario
        ' The range captions come from the description labels, not from the codes. They are blank
        ' when Limpiar cleared them and nothing has filled them since.
        reporte.SetDataSource(informe.infTomaInventario(Label2.Text, Label4.Text, PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, intra, condicion, orden, tipo, corte1, corte2, corte3))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' These three item texts must match the Case labels in ArmarOrden exactly; otherwise orden
    ''' stays empty.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.Items.Add("FECHA DE INGRESO")


    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
