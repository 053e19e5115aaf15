' Collects filter ranges for branch numbers, promoter numbers and a date span, checks them, and
' opens one of several extramural statistics reports in a maximised viewer. _Load sets the
' captions, resets the fields to the current calendar year, then applies window state and gradient
' colours from ElriVo.xml, which _Closing writes back. The key handlers accept only characters
' found in StringCadena and move the focus on Enter and the arrow keys. On '*' they open a lookup
' that fills a box's Tag, Text and description label. cmdMostrar_Click runs Validaciones, then
' ArmarCondicion to fill the shared condicion field, then the report method for each checked
' option, so condicion is always rebuilt before a report reads it.
Namespace Stock
''' <summary>
''' Reporting form that collects branch, date and promoter ranges, turns them into a SQL filter and
''' opens the chosen statistic in a Crystal Reports viewer. Window state and gradient colours are
''' kept in ElriVo.xml between sessions.
''' </summary>
Partial Public Class EstadisticoProcedimientoExtraMuro
    Dim i As Integer
    ''' <summary>
    ''' SQL filter text built by ArmarCondicion and read by every report method. It keeps its last
    ''' value until ArmarCondicion runs again, so a report method called on its own would use an old
    ''' or empty filter.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Each report method declares its own local orden, which hides this field inside those
    ''' methods.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml by _Closing. They stay
    ''' Nothing until one of the colour controls raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Handles both colour controls. Refresh repaints the gradient with the new colour at once, and
    ''' both names are read again on each change, so the pair saved on close matches the controls as
    ''' of the last change.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right. The base implementation is not called, so
    ''' the gradient is the whole background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' form is minimised. The empty Catch lets painting skip that case without an error.
            brush = _
            New Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' The brush is still Nothing if its constructor threw, hence the check before Dispose.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole client area, so any size change alters every pixel.
    ''' Refresh repaints it in full rather than only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly and applies the add entries under
    ''' configuration/Usuario whose key starts with this form's Name. A value of "1" maximises the
    ''' window; any other value restores it. The Color1 and Color2 keys hold colour names, e.g. key
    ''' EstadisticoProcedimientoExtraMuroColor1 with value Moccasin. A missing file makes Load
    ''' throw. A missing configuration or Usuario node, or an add element without key or value, ends
    ''' in a NullReferenceException.
    ''' </summary>
    Private Sub Configuraciones()
        Dim mCurArchivo As System.IO.FileInfo
        Dim mRootDoc As System.Xml.XmlDocument
        Dim mAppNode As System.Xml.XmlNode
        Dim mData As System.Xml.XmlNode
        Dim mAsambly As System.Reflection.Assembly
        Dim miCodigoAsambly As String
        Dim miApplicacionLocalDir As String
        ' Location gives the full path of the assembly file and GetDirectoryName strips the file
        ' name, so the settings file is looked up beside the program and not in the working
        ' directory.
        mAsambly = System.Reflection.Assembly.GetExecutingAssembly()
        miCodigoAsambly = mAsambly.Location
        miApplicacionLocalDir = miCodigoAsambly
        miApplicacionLocalDir = System.IO.Path.GetDirectoryName(miCodigoAsambly)
        mCurArchivo = New System.IO.FileInfo(miApplicacionLocalDir & "\ElriVo.xml")
        mRootDoc = New System.Xml.XmlDocument
        mRootDoc.Load(mCurArchivo.FullName)
        ' All three key tests run on every add entry, so if the same key appears more than once,
        ' the last entry in document order wins.
        For Each mData In mRootDoc("configuration")("Usuario").ChildNodes
            If mData.Name = "add" Then
                ' An exact match on the form's Name is the window-state entry. The colour entries
                ' carry the same prefix plus Color1 or Color2, so they never match this test.
                If mData.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If mData.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If mData.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(mData.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If mData.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(mData.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads ElriVo.xml, overwrites the value of the entries keyed by
    ''' this form's Name, and saves the file. Only entries already present are updated. A key
    ''' missing from the file is not added, so that setting is not kept.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim mCurArchivo As System.IO.FileInfo
        Dim mRootDoc As System.Xml.XmlDocument
        Dim mAppNode As System.Xml.XmlNode
        Dim mData As System.Xml.XmlNode
        Dim mAsambly As System.Reflection.Assembly
        Dim miCodigoAsambly As String
        Dim miApplicacionLocalDir As String
        mAsambly = System.Reflection.Assembly.GetExecutingAssembly()
        miCodigoAsambly = mAsambly.Location
        miApplicacionLocalDir = miCodigoAsambly
        miApplicacionLocalDir = System.IO.Path.GetDirectoryName(miCodigoAsambly)
        mCurArchivo = New System.IO.FileInfo(miApplicacionLocalDir & "\ElriVo.xml")
        mRootDoc = New System.Xml.XmlDocument
        mRootDoc.Load(mCurArchivo.FullName)
        For Each mData In mRootDoc("configuration")("Usuario").ChildNodes
            If mData.Name = "add" Then
                If mData.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized stores 1. Normal and Minimized both store 0, so a window
                    ' closed while minimised reopens in Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        mData.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        mData.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' The values written are the names last captured in ColorChanged, not colours read
                ' from the controls at this point.
                If mData.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    mData.Attributes.GetNamedItem("value").Value = Color1
                End If
                If mData.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    mData.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        ' Save rewrites the whole file in place, leaving every other entry as it was loaded.
        mRootDoc.Save(mCurArchivo.FullName)
    End Sub


    ''' <summary>
    ''' Closes the form on Escape, character code 27. It is attached to the form's KeyPress in Texto
    ''' rather than through a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets the inputs to their start-up values. The branch and promoter boxes and their
    ''' description labels are emptied and statistic options 3 and 4 are unchecked. The title goes
    ''' on every page, the order is alphabetical, and the date span covers the current calendar
    ''' year. Tags set by the lookups are left as they are.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""



        Me.Label18.Text = ""
        Me.Label20.Text = ""

        Me.RadioButton3.Checked = False
        Me.RadioButton4.Checked = False


        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Label12.Text = ""
        Me.Label11.Text = ""
        ' Builds the first and last day of the current year as text and reformats them in the
        ' short date pattern. The day/month/year literal on the next line parses only where the
        ' current culture reads dates day first; otherwise CDate throws.
        Me.Fecha1.Text = CDate("01/01/" & Now.Year).ToShortDateString
        Me.Fecha2.Text = CDate("31/12/" & Now.Year).ToShortDateString
        Me.FlatCheckBox1.Checked = True
        Me.RadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tool tips, and attaches Salir to the form's KeyPress. It is
    ''' called only from _Load, so Salir is attached once per form instance.
    ''' </summary>
    Private Sub Texto()

        Me.Label17.Text = "Desde Sucursal"
        Me.Label19.Text = "Hasta Sucursal"
        Me.Label10.Text = "Desde Promotor "
        Me.Label9.Text = "Hasta Promotor "
        Me.Label41.Text = "Desde Fecha"
        Me.Label43.Text = "Hasta Fecha"

        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"
        Me.RadioButton1.Text = "Orden Alfabético"
        Me.RadioButton2.Text = "Orden Numerico"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters here. Captions come first and Limpiar then sets the defaults.
    ''' AsignarEventos(Me) runs next, and Configuraciones comes last so the saved window state and
    ''' colours override the designer values. TextBox9 gets the focus as the first field of the
    ''' Enter chain.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Me.TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Nothing more happens when Validaciones fails, since it has already shown its message and
    ''' moved the focus. Otherwise at least one statistic option must be checked. ArmarCondicion
    ''' then fills condicion, and each checked option opens its own viewer.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() Then
            If Me.RadioButton3.Checked = False And Me.RadioButton4.Checked = False And Me.RadioButton5.Checked = False And Me.RadioButton6.Checked = False And Me.RadioButton7.Checked = False And Me.RadioButton9.Checked = False And Me.RadioButton7.Checked = False And Me.RadioButton8.Checked = False And Me.RadioButton10.Checked = False Then
                Mensaje("Seleccione un Estadístico para Visualizar", Nothing)
            Else
                ArmarCondicion()
                If Me.RadioButton3.Checked Then
                    infEstadisticoOrdenCirugiaExtraMuro()
                End If
                If Me.RadioButton4.Checked Then
                    infEstadisticoOrdenEstudioExtraMuro()
                End If
                If Me.RadioButton5.Checked Then
                    infEstadisticoProcedimientoExtraMuro()
                End If
                If Me.RadioButton6.Checked Then
                    infEstadisticoInterConsultasExtraMuro()
                End If

                If Me.RadioButton9.Checked Then
                    infDiagnosticoExtramuro()
                End If
            End If
            ' These two tests sit outside the Else, but either option being checked also makes the
            ' If above false. So ArmarCondicion has already run by the time either report starts.
            If Me.RadioButton8.Checked Then
                infDiscapacidadExtramuro()
            End If
            If Me.RadioButton10.Checked Then
                infAntcentesPacientesExtramuro()
            End If
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Accepts only characters found in StringCadena; InStr returns 0 for any other, which is then
    ''' swallowed through e.Handled. Enter moves on to TextBox10. '*' (code 42) must itself be in
    ''' StringCadena to reach its test; it opens the branch lookup and is swallowed, so it never
    ''' lands in the box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' The code reads the Campo_*_tablas fields right after Buscar_Tabla. Unless the
                ' key is "0", the key goes to Tag, the visible number to Text and the description
                ' to Label18, the same label the Validated handler and the reports use.
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        ' Only keys zeroed above are marked handled. Enter is not, even though it has already
        ' moved the focus.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filtering and lookup as TextBox9_KeyPress, for the upper end of the branch range. Enter
    ''' moves to Fecha1, continuing the chain TextBox9, TextBox10, Fecha1, Fecha2, TextBox6,
    ''' TextBox5, cmdMostrar.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

            End If

            KeyAscii = 0

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Enter moves to Fecha2, and '*' shows the control's own Mensaje text instead of opening a
    ''' lookup. No character filtering is done here, so typed input is left to the date control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.Fecha1.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves forward to TextBox6, the start of the promoter range, whereas Down in
    ''' Fecha2_KeyDown goes back to TextBox9.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Up from the first branch box goes to Fecha2 and Down goes to TextBox10. Setting Handled
    ''' stops the box itself from also acting on the arrow.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up and Down are marked handled without moving the focus, so the arrows do nothing in this
    ''' box.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up focuses Fecha1 itself, so the focus stays put and the key is only swallowed. Down moves
    ''' to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down wraps round to TextBox9, while Enter in Fecha2_KeyPress goes forward to TextBox6. The
    ''' arrow path from Fecha2 therefore skips the promoter boxes.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' After the box validates, funcion.descripcion_rango receives the box, its label, the SUCURSAL
    ''' column names and EmpCodigo. Whatever text it returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox9, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox10, Me.Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Shows the date control's Mensaje after validation; this is the same text that '*' shows in
    ''' Fecha1_KeyPress.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Checks the ranges in a fixed order and stops at the first failure, showing a message and
    ''' focusing the field to correct; True means every check passed. Each check runs only when both
    ''' ends of its range are filled, so a one-sided or empty range always passes.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If (Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0) Then
            ' The comparison is on text, so it follows character order rather than numeric value.
            ' With 9 in TextBox9 and 10 in TextBox10, "10" < "9" holds and the range is refused,
            ' while 09 to 10 passes.
            If Me.TextBox10.Text < Me.TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox9.Focus()
                Return False
            End If
        End If
        ' TextBox6 is the lower promoter bound and TextBox5 the upper, matching the NUMMEDICO >=
        ' and <= clauses that ArmarCondicion builds from them.
        If (Me.TextBox6.Text.Length <> 0 And Me.TextBox5.Text.Length <> 0) Then
            If Me.TextBox5.Text < Me.TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox6.Focus()
                Return False
            End If
        End If
        ' FechaDate is compared only when both FechaCadena strings are non-empty.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' The span must fall inside one calendar year, not merely be shorter than a year. Late
            ' December to early January of the next year is refused, while the defaults from
            ' Limpiar, first to last day of one year, pass.
            If Not (Me.Fecha1.FechaDate.Year = Me.Fecha2.FechaDate.Year) Then
                Mensaje("El rango máximo entre fechas debe ser de un año", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds condicion from scratch as zero or more clauses, each starting with AND, for the
    ''' range fields the user filled. An empty range adds nothing, and a one-sided range adds only
    ''' its &gt;= or &lt;= part. The aliases M, S and C must match the query that receives
    ''' condicion.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        If Me.TextBox6.Text.Length <> 0 And Me.TextBox5.Text.Length <> 0 Then
            ' Single quotes are doubled so the typed text stays inside the SQL string literal. For
            ' example, 12 and 40 give AND M.NUMMEDICO >= '12' AND M.NUMMEDICO <= '40'.
            condicion += "AND M.NUMMEDICO >= '" & Me.TextBox6.Text.Replace("'", "''") & "' AND M.NUMMEDICO <= '" & Me.TextBox5.Text.Replace("'", "''") & "' "
        End If
        If Me.TextBox6.Text.Length <> 0 And Me.TextBox5.Text.Length = 0 Then
            condicion += "AND M.NUMMEDICO >= '" & Me.TextBox6.Text.Replace("'", "''") & "'"
        End If
        If Me.TextBox6.Text.Length = 0 And Me.TextBox5.Text.Length <> 0 Then
            condicion += "AND M.NUMMEDICO <= '" & Me.TextBox5.Text.Replace("'", "''") & "' "
        End If

        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            condicion += "AND S.NUMSUCURSAL >= '" & Me.TextBox9.Text.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & Me.TextBox10.Text.Replace("'", "''") & "' "
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length = 0 Then
            condicion += "AND S.NUMSUCURSAL >= '" & Me.TextBox9.Text.Replace("'", "''") & "'"
        End If
        If Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length <> 0 Then
            condicion += "AND S.NUMSUCURSAL <= '" & Me.TextBox10.Text.Replace("'", "''") & "' "
        End If

        ' BETWEEN includes both end dates. FechaCadena goes into the literal as is and is CAST to
        ' DATETIME on the server, so how the string is read depends on the server's date settings.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condicion += " AND C.FECHAEXTRAMURO BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicion += " AND  C.FECHAEXTRAMURO  >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicion += " AND C.FECHAEXTRAMURO <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME ) "
        End If
        If Me.TextBox6.Text.Length <> 0 And Me.TextBox5.Text.Length <> 0 Then
            condicion += "AND M.NUMMEDICO >= '" & Me.TextBox6.Text.Replace("'", "''") & "' AND M.NUMMEDICO <= '" & Me.TextBox5.Text.Replace("'", "''") & "' "
        End If
        If Me.TextBox6.Text.Length <> 0 And Me.TextBox5.Text.Length = 0 Then
            condicion += "AND M.NUMMEDICO >= '" & Me.TextBox6.Text.Replace("'", "''") & "'"
        End If
        If Me.TextBox6.Text.Length = 0 And Me.TextBox5.Text.Length <> 0 Then
            condicion += "AND M.NUMMEDICO <= '" & Me.TextBox5.Text.Replace("'", "''") & "' "
        End If
    End Sub

    ''' <summary>
    ''' Cabecera is 1 when FlatCheckBox1 asks for the title on every page, and orden is 0 for
    ''' alphabetical order (RadioButton1) and 1 otherwise. The data method's result becomes the data
    ''' source of a new report, shown in a new maximised viewer with the group tree hidden.
    ''' </summary>
    Private Sub infEstadisticoOrdenCirugiaExtraMuro()

        Dim Cabecera As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Cabecera = 1
        Else
            Cabecera = 0
        End If

        Dim orden As Byte
        If Me.RadioButton1.Checked = True Then
            orden = 0
        Else
            orden = 1
        End If

        ' Ver and reporte are replaced on each call, and this method does not close a viewer
        ' opened earlier.
        Ver = New VerInformes

        reporte = New Reportes.infEstadisticoProcedimientoExtraMuro
        ' Thirteen arguments in fixed order: branch from and to numbers, their two descriptions,
        ' both date strings, promoter from number and name, promoter to number and name, then
        ' condicion, Cabecera and orden. The ranges are thus passed both as raw values and inside
        ' condicion.
        reporte.SetDataSource(informe.infEstadisticoOrdenCirugiasExtraMuro(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox6.Text, Me.Label12.Text, Me.TextBox5.Text, Me.Label11.Text, condicion, Cabecera, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show rather than ShowDialog, so the viewer is modeless and this form stays usable while
        ' it is open.
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Same flow as infEstadisticoOrdenCirugiaExtraMuro for the study statistic chosen by
    ''' RadioButton4, except that every text argument is trimmed before it reaches the data method.
    ''' </summary>
    Private Sub infEstadisticoOrdenEstudioExtraMuro()
        Dim Cabecera As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Cabecera = 1
        Else
            Cabecera = 0
        End If
        Dim orden As Byte
        If Me.RadioButton1.Checked = True Then
            orden = 0
        Else
            orden = 1
        End If
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoOrdenEstudio
        reporte.SetDataSource(informe.infEstadisticoOrdenEstudioExtraMuro(Me.TextBox9.Text.Trim, Me.TextBox10.Text.Trim, Me.Label18.Text.Trim, Me.Label20.Text.Trim, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox6.Text.Trim, Me.Label12.Text.Trim, Me.TextBox5.Text.Trim, Me.Label11.Text.Trim, condicion, Cabecera, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Same flow for the procedure statistic chosen by RadioButton5, with untrimmed arguments.
    ''' </summary>
    Private Sub infEstadisticoProcedimientoExtraMuro()
        Dim Cabecera As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Cabecera = 1
        Else
            Cabecera = 0
        End If
        Dim orden As Byte
        If Me.RadioButton1.Checked = True Then
            orden = 0
        Else
            orden = 1
        End If
        Ver = New VerInformes

        reporte = New Reportes.infEstadisticoEstudioProcedimientoExtraMuro
        reporte.SetDataSource(informe.infEstadisticoOrdenProcedimiento(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox6.Text, Me.Label12.Text, Me.TextBox5.Text, Me.Label11.Text, condicion, Cabecera, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Same flow for the interconsultation statistic chosen by RadioButton6.
    ''' </summary>
    Private Sub infEstadisticoInterConsultasExtraMuro()
        Dim Cabecera As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Cabecera = 1
        Else
            Cabecera = 0
        End If
        Dim orden As Byte
        If Me.RadioButton1.Checked = True Then
            orden = 0
        Else
            orden = 1
        End If
        Ver = New VerInformes

        reporte = New Reportes.infEstadisticoInterConsultasExtraMuro
        reporte.SetDataSource(informe.infEstadisticoInterConsultasExtraMuro(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox6.Text, Me.Label12.Text, Me.TextBox5.Text, Me.Label11.Text, condicion, Cabecera, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Same flow for the diagnosis statistic chosen by RadioButton9.
    ''' </summary>
    Private Sub infDiagnosticoExtramuro()
        Dim Cabecera As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Cabecera = 1
        Else
            Cabecera = 0
        End If
        Dim orden As Byte
        If Me.RadioButton1.Checked = True Then
            orden = 0
        Else
            orden = 1
        End If
        Ver = New VerInformes

        reporte = New Reportes.infEstadisticoDiagnostico
        reporte.SetDataSource(informe.infEstadisticoDiagnosticoPacienteExtraMuro(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox6.Text, Me.Label12.Text, Me.TextBox5.Text, Me.Label11.Text, condicion, Cabecera, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Same flow for the disability statistic chosen by RadioButton8.
    ''' </summary>
    Private Sub infDiscapacidadExtramuro()
        Dim Cabecera As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Cabecera = 1
        Else
            Cabecera = 0
        End If
        Dim orden As Byte
        If Me.RadioButton1.Checked = True Then
            orden = 0
        Else
            orden = 1
        End If
        Ver = New VerInformes

        reporte = New Reportes.infEstadisticoDiscapacidad
        reporte.SetDataSource(informe.infEstadisticoDiscapacidadExtraMuro(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox6.Text, Me.Label12.Text, Me.TextBox5.Text, Me.Label11.Text, condicion, Cabecera, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Same flow for the antecedents statistic chosen by RadioButton10.
    ''' </summary>
    Private Sub infAntcentesPacientesExtramuro()
        Dim Cabecera As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Cabecera = 1
        Else
            Cabecera = 0
        End If
        Dim orden As Byte
        If Me.RadioButton1.Checked = True Then
            orden = 0
        Else
            orden = 1
        End If
        Ver = New VerInformes

        reporte = New Reportes.infEstadisticoAntecedentes
        reporte.SetDataSource(informe.infEstadisticoAntecedenteExtraMuro(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox6.Text, Me.Label12.Text, Me.TextBox5.Text, Me.Label11.Text, condicion, Cabecera, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' funcion.validacion_codigo_tabla_dependiente checks the typed promoter against MEDICO and
    ''' receives cmdMostrar, whose Enabled state then decides whether the further checks run. With a
    ''' Tag other than 0, Validar_Tabla returning 0 for MEDICOTECNICO rejects the code as a
    ''' physician, and 1 for ESTADOMEDICO rejects it as inactive. Each rejection shows a message and
    ''' returns the focus to the box.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox6, Me.Label12, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), Nothing)
        If cmdMostrar.Enabled Then
            If Not Me.TextBox6.Tag = 0 Then
                If (funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", Me.TextBox6.Tag, EmpCodigo) = 0) Then
                    Mensaje("El codigo " & TextBox6.Text.Trim & " corresponde a un médico.", Nothing)
                    Me.TextBox6.Focus()
                    Exit Sub
                Else
                    If (funcion.Validar_Tabla("ESTADOMEDICO", "MEDICO", "CODMEDICO", Me.TextBox6.Tag, EmpCodigo) = 1) Then
                        Mensaje("El Promotor de ExtraMuro: " & Me.TextBox6.Text.Trim & " " & Me.Label12.Text.Trim & " está inactivo", Nothing)
                        Me.TextBox6.Focus()
                        Exit Sub
                    Else
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox5. The '*' test sits after the If, but a character missing from
    ''' StringCadena has already zeroed KeyAscii, so '*' still has to be in StringCadena. The lookup
    ''' adds a filter fragment on MEDICOTECNICO and CODEMPRESA to the MEDICO columns.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox5.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar Técnico", "MEDICOTECNICO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Upper promoter bound: same filtering and technician lookup as TextBox6_KeyPress, with the
    ''' result going to TextBox5, its Tag and Label11. Enter moves to cmdMostrar, the end of the
    ''' Enter chain.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdMostrar.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar Técnico", "MEDICOTECNICO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same checks as TextBox6_Validated for the upper bound, with Label11 supplying the name in
    ''' the inactive message.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox5, Me.Label11, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), Nothing)
        If cmdMostrar.Enabled Then
            If Not Me.TextBox5.Tag = 0 Then
                If (funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", Me.TextBox5.Tag, EmpCodigo) = 0) Then
                    Mensaje("El codigo " & TextBox5.Text.Trim & " corresponde a un médico.", Nothing)
                    Me.TextBox5.Focus()
                    Exit Sub
                Else
                    If (funcion.Validar_Tabla("ESTADOMEDICO", "MEDICO", "CODMEDICO", Me.TextBox5.Tag, EmpCodigo) = 1) Then
                        Mensaje("El Promotor de ExtraMuro: " & Me.TextBox5.Text.Trim & " " & Me.Label11.Text.Trim & " está inactivo", Nothing)
                        Me.TextBox5.Focus()
                        Exit Sub
                    Else
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Up returns to Fecha2 and Down goes to TextBox5, so around the promoter boxes the arrows
    ''' follow the Enter order.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down moves to cmdMostrar, so both Enter and Down from the last field land on the button.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Me.cmdMostrar.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub RadioButton9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged

    End Sub

    Private Sub Fecha2_TextChanged(sender As Object, e As EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub
End Class
End Namespace
