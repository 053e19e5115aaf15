' Collects optional from/to ranges for origin branch, destination branch, product barcode,
' supplier and transfer date, turns them into SQL predicates and opens a report built from them in
' a viewer. On load the form runs AsignarEventos, Limpiar, Texto and Configuraciones in that
' order. Pressing Mostrar runs Validaciones, then ArmarCondicion, which fills the shared condicion
' field, then infRangoMonedaCotizacion, which reads that field. Each input box has arrow and Enter
' navigation, a '*' lookup dialog and a description lookup on validation. Window state and the two
' gradient colours are read from ElriVo.xml beside the assembly and written back there on closing.
Imports System.IO
Imports System.Xml
Imports vb = Microsoft.VisualBasic

Namespace Stock
Partial Public Class RangoReposicionStockVendidosNuevo
    Private ds1, ds2 As DataSet
    Private newRow1 As DataRow
    Private i As Integer
    ''' <summary>
    ''' condicion is rebuilt from scratch by ArmarCondicion and emptied by Limpiar. Color1 and
    ''' Color2 hold whatever colour names ColorChanged last stored, and _Closing writes them to
    ''' ElriVo.xml.
    ''' </summary>
    Private condicion, Color1, Color2 As String
    ''' <summary>
    ''' Set to 1 when FlatCheckBox1 is checked and 0 otherwise, just before the report data is
    ''' requested.
    ''' </summary>
    Private titulo As Byte

    ''' <summary>
    ''' Both pickers share this handler. Color.Name is stored because Configuraciones reads it back
    ''' by name, or as ARGB hex when the colour is not a named one.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repainting here makes the gradient in OnPaintBackground pick up the new picker colour at
        ' once.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' replacing the default background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as with a
            ' minimized window; the empty Catch then leaves the background unpainted for that
            ' pass.
            brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ handle, so it is disposed in Finally whether or not painting
            ' succeeded.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A full repaint is needed because the gradient spans the entire client rectangle;
        ' repainting only the newly exposed strip would leave the old gradient in the rest.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. It looks at the "add" children
    ''' of configuration/Usuario, keyed by the form's Name. A missing file or element raises here,
    ''' and nothing catches it. A key that is not present leaves the designer default.
    ''' </summary>
    Private Sub Configuraciones()
        Dim objAssemb As System.Reflection.Assembly
        objAssemb = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = objAssemb.Location
        Dim Directorio As String = path
        Directorio = System.IO.Path.GetDirectoryName(path)
        Dim dinfo As New FileInfo(Directorio & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(dinfo.FullName)
        Dim nododinamico As XmlNode
        ' The XmlElement indexer returns the first child element with that name. All "add"
        ' elements under Usuario are scanned, so when a key appears twice the last match wins.
        For Each nododinamico In doc("configuration")("Usuario")
            If nododinamico.Name = "add" Then
                ' If the form's Name is X, the keys read are X for the window state, XColor1 for
                ' the top-left colour and XColor2 for the bottom-right colour. An "add" element
                ' with no key attribute makes GetNamedItem return Nothing, and reading Value then
                ' throws.
                If nododinamico.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact string "1" maximizes; any other value, including "0" or
                    ' blank, gives a normal window.
                    If nododinamico.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                ElseIf nododinamico.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nododinamico.Attributes.GetNamedItem("value").Value.ToString)
                ElseIf nododinamico.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nododinamico.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones with the same path and the same key matching. It only rewrites
    ''' values of "add" entries that already exist and never adds missing keys, then saves the whole
    ''' document over the file. It also runs when Escape closes the form through Salir.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objAssemb As System.Reflection.Assembly
        objAssemb = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = objAssemb.Location
        Dim Directorio As String = path
        Directorio = System.IO.Path.GetDirectoryName(path)
        Dim dinfo As New FileInfo(Directorio & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(dinfo.FullName)
        Dim nododinamico As XmlNode
        For Each nododinamico In doc("configuration")("Usuario")
            If nododinamico.Name = "add" Then
                If nododinamico.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for maximized and "0" for every other state, so a minimized
                    ' window is saved as normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nododinamico.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nododinamico.Attributes.GetNamedItem("value").Value = "0"
                    End If
                ElseIf nododinamico.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nododinamico.Attributes.GetNamedItem("value").Value = Color1
                ElseIf nododinamico.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nododinamico.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Without this Save the attribute changes exist only in memory and are lost.
        doc.Save(dinfo.FullName)
    End Sub

    ''' <summary>
    ''' Wired in Texto through AddHandler rather than Handles. Character 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every range box and description label and empties condicion. This also blanks the
    ''' origin-branch preset that Texto fills, so the Limpiar button leaves the origin range open.
    ''' </summary>
    Private Sub Limpiar()
        condicion = ""
        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = "" : TextBox9.Text = "" : TextBox10.Text = ""
        TextBox18.Text = "" : TextBox19.Text = ""
        Label8.Text = "" : Label7.Text = "" : Label13.Text = "" : Label14.Text = "" : Label22.Text = "" : Label21.Text = ""
        Label37.Text = "" : Label38.Text = ""
        Fecha1.ResetText() : Fecha2.ResetText()
        ' Fecha1 starts empty and Fecha2 starts at today's short date, so by default
        ' ArmarCondicion adds only an upper date bound of today.
        Fecha1.Text = "" : Fecha2.Text = Now.ToShortDateString
        FlatCheckBox1.Checked = True
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips, creates two empty DataSets, and presets both origin-branch
    ''' boxes. Because it runs after Limpiar in _Load, the preset survives form start-up.
    ''' </summary>
    Private Sub Texto()
        ds1 = New DataSet("MONEDA")
        ds2 = New DataSet("MONEDA")
        Label4.Text = "Desde Sucursal Origen"
        Label3.Text = "Hasta Sucursal Origen"
        Label1.Text = "Desde Sucursal Destino"
        Label2.Text = "Hasta Sucursal Destino"
        Label9.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label39.Text = "Desde Proveedor"
        Label40.Text = "Hasta Proveedor"
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el informe")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del informe")
        ' Both origin boxes get Tag 8, and their number and description come from
        ' funcion.Descripcion_Tabla with that tag. This gives the origin range the same start and
        ' end value until the user changes it.
        TextBox4.Tag = 8
        TextBox4.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, EmpCodigo)
        Label8.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, EmpCodigo)
        TextBox3.Tag = 8
        TextBox3.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox3.Tag, EmpCodigo)
        Label7.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox3.Tag, EmpCodigo)
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Limpiar must run before Texto, or it would erase the origin preset.
        ' Configuraciones runs last, so saved colours and window state override the designer
        ' defaults.
        Call AsignarEventos(Me)
        Call Limpiar()
        Texto()
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' condicion is built only after validation passes, and the report reads condicion, so
        ' ArmarCondicion has to run before infRangoMonedaCotizacion.
        If Validaciones() Then
            Call ArmarCondicion()
            Call infRangoMonedaCotizacion()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Enter (13) moves focus to Fecha2. '*' (42) shows the control's Mensaje text through Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' In Fecha2, Enter jumps to the Mostrar button, while Down arrow wraps around to TextBox4.
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus through a ring: TextBox4, TextBox3, TextBox1, TextBox2,
    ''' TextBox9, TextBox10, TextBox18, TextBox19, Fecha1, Fecha2, then back to TextBox4. Setting
    ''' Handled stops the control from also acting on the arrow key.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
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
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Creates a new viewer and report instance on every call, so each Mostrar click opens a
    ''' separate window.
    ''' </summary>
    Private Sub infRangoMonedaCotizacion()
        Ver = New VerInformes
        reporte = New Reportes.infReposicionStockVendidosNuevo
        If FlatCheckBox1.Checked Then
            titulo = 1
        Else
            titulo = 0
        End If
        ' The description labels are passed in the order origin from/to (Label8, Label7),
        ' destination from/to (Label13, Label14), product to/from (Label21, Label22) and supplier
        ' from/to (Label37, Label38), followed by condicion and titulo.
        reporte.SetDataSource(informe.infReposicionStockVendidosNuevo(Fecha1.FechaCadena, Fecha2.FechaCadena, Label8.Text, Label7.Text, Label13.Text, Label14.Text, Label21.Text, Label22.Text, Label37.Text, Label38.Text, condicion, titulo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Checks each from/to pair only when both ends are filled; a single filled end always passes.
    ''' On the first inverted pair it shows a message, focuses a box and returns False.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length <> 0 Then
            ' The comparison is between strings, not numbers, so "10" against "9" compares the
            ' characters '1' and '9' first, which makes "10" count as smaller.
            If TextBox3.Text < TextBox4.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox3.Focus()
                Return False
                Exit Function
            End If
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
                Exit Function
            End If
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                ' Unlike the other pairs, an inverted product range puts focus on the from box
                ' (TextBox9) rather than the to box.
                TextBox9.Focus()
                Return False
                Exit Function
            End If
        End If
        If TextBox18.Text.Length <> 0 And TextBox19.Text.Length <> 0 Then
            If TextBox19.Text < TextBox18.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox19.Focus()
                Return False
                Exit Function
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The dates are compared as dates through FechaDate, and equal dates pass.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
                Exit Function
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds condicion in the order origin branch, destination branch, barcode, supplier, date.
    ''' For each pair exactly one of three cases applies: both ends give an inclusive between test,
    ''' only the from end gives &gt;=, only the to end gives &lt;=, and both empty adds nothing.
    ''' Every fragment begins with AND and uses the prefixes SO, S, P, PR and T, so the SQL that
    ''' receives condicion has to supply a preceding WHERE and those aliases.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox4.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            ' Example: TextBox4 "3" and TextBox3 "7" give " AND SO.NUMSUCURSAL >= '3' AND
            ' SO.NUMSUCURSAL <= '7' ". Single quotes are doubled, so O'Neil becomes O''Neil inside
            ' the literal.
            condicion = condicion + " AND SO.NUMSUCURSAL >= '" & TextBox4.Text.Trim.Replace("'", "''") & "' AND SO.NUMSUCURSAL <= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox4.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length = 0 Then
            condicion = condicion + "AND SO.NUMSUCURSAL >= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox4.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND SO.NUMSUCURSAL <= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion + " AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND P.CODIGOBARRA <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND PR.NUMPROVEEDOR >= '" & TextBox18.Text.Trim.Replace("'", "''") & "' AND PR.NUMPROVEEDOR <= '" & TextBox19.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length = 0 Then
            condicion = condicion + "AND PR.NUMPROVEEDOR >= '" & TextBox18.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox18.Text.Trim.Length = 0 And TextBox19.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND PR.NUMPROVEEDOR <= '" & TextBox19.Text.Trim.Replace("'", "''") & "' "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Both date bounds compare against the value CAST AS DATETIME, so how FechaCadena's
            ' text is read depends on the database's date settings.
            condicion = condicion + "AND T.FECHATRANSFERENCIA >= CAST('" + Fecha1.FechaCadena.Replace("'", "''") + "' AS DATETIME) AND T.FECHATRANSFERENCIA <= CAST('" + Fecha2.FechaCadena.Replace("'", "''") + "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND T.FECHATRANSFERENCIA >= CAST('" + Fecha1.FechaCadena.Replace("'", "''") + "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND T.FECHATRANSFERENCIA <= CAST('" + Fecha2.FechaCadena.Replace("'", "''") + "' AS DATETIME) "
        End If

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' InStr returns 0 when the typed character is not in StringCadena, and that keystroke is
        ' then swallowed. Enter and '*' only work if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox2.Focus()
            End If
            ' '*' opens the branch search. A returned key of "0" is treated as no selection and
            ' leaves the box alone; otherwise Tag gets the key, Text the branch number and the
            ' label the description. KeyAscii is then zeroed, so the '*' itself is not typed.
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label13.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Passes the box and its label to funcion.descripcion_rango for the SUCURSAL table and
        ' shows whatever text it returns through Mensaje.
        Call Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label13, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox9.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label14.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label14, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox10.Focus()
            End If
        End If
        ' Here the '*' test sits outside the filter's Else. A '*' not in StringCadena has already
        ' become 0, so the behaviour matches the branch boxes.
        If KeyAscii = 42 Then
            ' The product search passes CODIGOORIGINAL and the entry date formatted with style 103
            ' as extra columns captioned "Código Original" and "Ingreso".
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", , , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox9, Me.Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox18.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox18.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", , , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox10, Me.Label22, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox18_TextChanged(sender As Object, e As EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox19.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The search dialog shows suppliers as trimmed NOMBRE then APELLIDO. The Validated
            ' handler instead uses the expression APELLIDO, NOMBRE, so Label37 can show either
            ' format depending on how the value was entered.
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(LTRIM(NOMBRE)) + ' ' + RTRIM(LTRIM(APELLIDO))", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedores", "CODEMPRESA=")
            If Campo_clave_tablas <> 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label37.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        ' Uses NUMPROVEEDOR in PROVEEDOR for the range value and the surname-first expression for
        ' the description.
        Call Mensaje(funcion.descripcion_rango(Me.TextBox18, Me.Label37, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox19_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(LTRIM(NOMBRE)) + ' ' + RTRIM(LTRIM(APELLIDO))", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedores", "CODEMPRESA=")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label38.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox19, Me.Label38, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub Fecha2_TextChanged(sender As Object, e As EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Campo_clave_tablas <> "0" Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox4, Me.Label8, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Campo_clave_tablas <> "0" Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox3, Me.Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

End Class
End Namespace
