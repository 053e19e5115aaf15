' Windows Forms filter screen for the report on customers without movements. The user fills ranges
' of customer, customer type, seller and collector numbers, a date range and a sort order, then
' presses Mostrar. Validaciones checks the ranges, ArmarCondicion and ArmarOrden store SQL
' fragments in the condicion and orden fields, and infRangoClienteSinMovimiento passes them to a
' Crystal Reports viewer. The form paints a diagonal gradient whose two colours and window state
' are read from ElriVo.xml on load and written back to it on closing. Enter, arrow keys and '*'
' drive field-to-field navigation and lookups.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Drawing2D
Namespace Stock
Partial Public Class RangoClienteSinMovimiento
    Private tipo As Integer
    ''' <summary>
    ''' Built by ArmarCondicion and ArmarOrden, and read by infRangoClienteSinMovimiento. Both are
    ''' reset to empty on each rebuild, so they hold only the last request's filters.
    ''' </summary>
    Dim condicion As String
    Dim orden As String
    ''' <summary>
    ''' Colour names saved into ElriVo.xml by _Closing. They are assigned only in ColorChanged, so
    ''' _Closing writes whatever they held at that point.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. The stored Name is read back with
    ''' Funcion.AColor in Configuraciones.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives a known colour name such as Red, or the ARGB value in hex for an
        ' unnamed colour. Configuraciones passes that text back through Funcion.AColor.
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a gradient from TopLeftColor at the top-left corner to
    ''' BottomRightColor at the bottom-right. The base method is not called, so nothing else is
    ''' painted underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the client rectangle has zero width or height. The
            ' empty Catch lets such a paint pass draw nothing instead of failing.
            brush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally, so it is released even when creating or filling it
            ' failed.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A full Refresh on every resize repaints the gradient across the new client size. Without it,
    ''' newly exposed areas would keep the old gradient geometry.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly, not the working directory. It
    ''' uses the add elements under configuration/Usuario: key = form Name holds "1" for maximised,
    ''' and Name &amp; "Color1" / "Color2" hold colour names. The file, both parent nodes, and key
    ''' and value attributes on every add element must exist, or loading throws.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Assembly1 As System.Reflection.Assembly
        Assembly1 = System.Reflection.Assembly.GetExecutingAssembly()

        Dim DllLocation As String
        Dim Ruta As String

        DllLocation = Assembly1.Location
        Ruta = DllLocation
        Ruta = System.IO.Path.GetDirectoryName(DllLocation)

        ' The file name is appended with a backslash to the assembly folder, so the path follows
        ' Windows separators.
        Dim file As New System.IO.FileInfo(Ruta & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument

        doc.Load(file.FullName)
        Dim elem As System.Xml.XmlNode
        'recorremos los elementos

        For Each elem In doc("configuration")("Usuario")
            If elem.Name = "add" Then

                ' The three key tests are independent Ifs. Each add element is checked against the
                ' form Name, Name & "Color1" and Name & "Color2", and a key matching none of them
                ' is ignored.
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0" or an empty string, restores the
                    ' window as Normal.
                    If elem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized

                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closing reloads ElriVo.xml instead of keeping the document from Configuraciones, updates
    ''' only the matching add elements and saves the file. Entries absent from the file are not
    ''' created, so a form with no entries saves nothing new. A missing file or node throws here
    ''' just as in Configuraciones.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Assembly1 As System.Reflection.Assembly
        Assembly1 = System.Reflection.Assembly.GetExecutingAssembly()

        Dim DllLocation As String
        Dim Ruta As String

        DllLocation = Assembly1.Location
        Ruta = DllLocation
        Ruta = System.IO.Path.GetDirectoryName(DllLocation)

        Dim file As New System.IO.FileInfo(Ruta & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.Load(file.FullName)
        Dim elem As System.Xml.XmlNode
        'recorremos los elementos

        For Each elem In doc("configuration")("Usuario")
            If elem.Name = "add" Then

                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimised counts as not maximised and is stored as "0", so the next load
                    ' opens the form Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        elem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    elem.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    elem.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If

        Next
        ' Saving writes the whole document back, so other entries in the file keep their loaded
        ' values.
        doc.Save(file.FullName)
    End Sub
    ''' <summary>
    ''' Hooked to the form's KeyPress by Texto. Escape (ASCII 27) closes the form, which runs
    ''' _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every range box and its description label, then sets the default dates: Fecha1 to the
    ''' first day of the current month and Fecha2 to today. It also reloads the order combo and
    ''' returns focus to the first customer box. It runs on load and on the Limpiar button.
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
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' The date text is built as day/month/year and parsed by CDate under the current culture.
        ' For month 3 the string is "01/3/" followed by the year, which is then shown in the short
        ' date format.
        Fecha1.Text = CDate("01/" & Now.Month.ToString & "/" & Now.Year).ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        Call cargarcombobox()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips and wires Salir to the form's KeyPress. Each call adds another
    ''' handler, so it should run once; _Load is its only caller.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Desde Cliente"
        Label14.Text = "Hasta Cliente"
        Label3.Text = "Desde Tipo de Cliente"
        Label2.Text = "Hasta Tipo de Cliente"
        Label11.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        Label17.Text = "Desde Cobrador"
        Label15.Text = "Hasta Cobrador"
        Label5.Text = "Desde Fecha"
        Label23.Text = "Hasta Fecha"
        Label16.Text = "Orden"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub

    ''' <summary>
    ''' Order matters: captions and defaults come first, then AsignarEventos, then Configuraciones.
    ''' Colours and window state read from ElriVo.xml therefore override the designer values and are
    ''' not reset by Limpiar.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call AsignarEventos(Me)
        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' Nothing is built or shown when validation fails. The two builders must run before
    ''' infRangoClienteSinMovimiento, because it reads condicion and orden from the fields they set.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            Call ArmarCondicion()
            Call ArmarOrden()
            Call infRangoClienteSinMovimiento()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Pattern shared by every range box: a character not found in StringCadena is discarded. Enter
    ''' moves to the next box in the order 1, 2, 4, 3, 6, 5, 8, 7, then the dates and the order
    ''' combo. '*' (ASCII 42) opens a lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Discarding runs before the '*' test. The lookup is therefore reachable only when
        ' StringCadena contains '*'; otherwise KeyAscii is already 0.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The lookup result is read from Campo_clave_tablas and Campo_numero_tablas. A key of
            ' 0 is taken as no selection and leaves the box and label unchanged.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                ' The Tag keeps the internal code and the Text shows the visible number;
                ' ArmarCondicion and Validaciones use only the Text.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' Customer descriptions are rebuilt as trimmed surname plus name through
                ' Descripcion_Tabla. The type, seller and collector boxes instead take
                ' Campo_descripcion_tablas straight from the lookup.
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        ' Setting Handled stops the rejected character, Enter or '*' from being inserted into the
        ' box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Customer type range start. Its lookup fills TextBox4 and Label8, and TextBox3 is the
            ' matching end box.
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

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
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

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Seller range start: TextBox6 pairs with TextBox5, and the descriptions go to Label13
            ' and Label12.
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

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Collector range start: TextBox8 pairs with TextBox7, and the descriptions go to
            ' Label19 and Label18.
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

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            ' In the date boxes '*' does not filter or open a lookup; it shows whatever text the
            ' control's Mensaje property holds.
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            FlatComboBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            ' '*' in the order combo resets it to the first item, CÓDIGO.
            FlatComboBox3.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move through the same order as Enter, wrapping round. Up from TextBox1 goes to
    ''' Fecha2, and Down from Fecha2 returns to TextBox1; the order combo is not part of this cycle.
    ''' Handled keeps the arrow from also acting inside the control.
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
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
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

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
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
    ''' On leaving a box, the box, its description label, the number column, table and description
    ''' expression are passed to funcion.descripcion_rango. The text it returns is handed to
    ''' Mensaje.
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

    ''' <summary>
    ''' Leaving a date box shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Returns False at the first failed check, after showing a message and focusing the box to
    ''' correct. An end value is checked against its start only when both are filled, so one-sided
    ''' ranges always pass.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' The boxes are compared as text, not as numbers, following the Option Compare setting
            ' in effect.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length <> 0 Then
            If TextBox3.Text < TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox3.Focus()
                Return False
            End If
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            If TextBox5.Text < TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox5.Focus()
                Return False
            End If
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            If TextBox7.Text < TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox7.Focus()
                Return False
            End If
        End If
        ' Both dates are required, unlike the code ranges. Equal dates pass, because only an end
        ' strictly before the start is rejected.
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese Fecha", Nothing)
            Fecha1.Focus()
            Return False
        End If
        If Fecha2.FechaCadena = "" Then
            Mensaje("Ingrese Fecha", Nothing)
            Fecha2.Focus()
            Return False
        End If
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
    ''' Doubles each single quote so a typed value stays inside its SQL string literal. For example,
    ''' A'B becomes A''B.
    ''' </summary>
    Private Function Escapar(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function

    ''' <summary>
    ''' Builds one SQL fragment per range: both ends give a &gt;= and &lt;= pair, one end gives a
    ''' single bound, and none adds nothing. Every fragment starts with AND and no WHERE is added.
    ''' With every box empty, condicion stays empty.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' Customers use the start box TextBox1 and end box TextBox2. For types the start is
        ' TextBox4 and the end TextBox3; sellers and collectors follow the same start-then-end
        ' pairing. Swapping a pair here would invert the range.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Values are quoted as strings, so the bounds compare as text in the query.
            condicion = condicion & "AND CL.NUMCLIENTE >= '" & Escapar(TextBox1.Text) & "' AND CL.NUMCLIENTE <= '" & Escapar(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND CL.NUMCLIENTE >= '" & Escapar(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND CL.NUMCLIENTE <= '" & Escapar(TextBox2.Text) & "' "
        End If
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length <> 0 Then
            condicion = condicion & "AND TC.NUMTIPOCLIENTE >= '" & Escapar(TextBox4.Text) & "' AND TC.NUMTIPOCLIENTE <= '" & Escapar(TextBox3.Text) & "' "
        End If
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length = 0 Then
            condicion = condicion & "AND TC.NUMTIPOCLIENTE >= '" & Escapar(TextBox4.Text) & "'"
        End If
        If TextBox4.Text.Length = 0 And TextBox3.Text.Length <> 0 Then
            condicion = condicion & "AND TC.NUMTIPOCLIENTE <= '" & Escapar(TextBox3.Text) & "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Escapar(TextBox6.Text) & "' AND V.NUMVENDEDOR <= '" & Escapar(TextBox5.Text) & "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Escapar(TextBox6.Text) & "'"
        End If
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" & Escapar(TextBox5.Text) & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR >= '" & Escapar(TextBox8.Text) & "' AND CO.NUMCOBRADOR <= '" & Escapar(TextBox7.Text) & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR >= '" & Escapar(TextBox8.Text) & "'"
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR <= '" & Escapar(TextBox7.Text) & "' "
        End If
    End Sub
    ''' <summary>
    ''' Maps the combo text to a column name: CÓDIGO gives NUMCLIENTE and RAZÓN SOCIAL gives
    ''' CLIENTE. Any other selection leaves orden empty.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        Select Case FlatComboBox3.SelectedItem
            Case "CÓDIGO"
                orden = "NUMCLIENTE"
            Case "RAZÓN SOCIAL"
                orden = "CLIENTE"
        End Select
    End Sub

    ''' <summary>
    ''' Passes the eight description labels, both date strings and the built fragments to
    ''' informe.infRangoClienteSinMovimiento and binds the result to a new report. The labels hold
    ''' descriptions, not codes, so the codes reach the query only through condicion.
    ''' </summary>
    Private Sub infRangoClienteSinMovimiento()
        ' A new viewer and report are created on every Mostrar, so each press opens another
        ' maximised window.
        Ver = New VerInformes
        reporte = New Reportes.infRangoClienteSinMovimiento
        reporte.SetDataSource(informe.infRangoClienteSinMovimiento(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' The item texts must match the Case labels in ArmarOrden exactly, accents included, or the
    ''' sort falls back to an empty orden.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CÓDIGO")
        FlatComboBox3.Items.Add("RAZÓN SOCIAL")
        ' Selecting index 0 makes code order the default after every Limpiar.
        FlatComboBox3.SelectedIndex = 0
    End Sub

End Class
End Namespace
