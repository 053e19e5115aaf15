' A Windows Forms filter screen collects a branch-number range and an entry-date range, checks
' them, and turns them into an SQL fragment for a products-per-branch report that opens in its own
' viewer window. Load sets the captions, resets the fields, hooks up events, and restores the
' window state and gradient colours from ElriVo.xml. Closing writes the window state and the
' colours picked since Load back to that file. Enter and the arrow keys move focus TextBox1,
' TextBox2, Fecha1, Fecha2, cmdMostrar, '*' on a branch box opens a lookup, and Escape closes the
' form.
Namespace Stock
Partial Public Class RangoProductoPorSucursalDep
    Dim i As Integer
    ''' <summary>
    ''' SQL fragment rebuilt by ArmarCondicion on every report request; it is either empty or a run
    ''' of clauses each starting with "AND ", so it never begins with a bare condition.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Ordering text passed to the report query; ArmarOrden always empties it first.
    ''' </summary>
    Dim orden As String
    Dim tipo As Integer
    Dim canDecimales As Integer
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Color1 and Color2 are what _Closing writes back, and they change only here. Color.Name is
    ''' stored, either a colour name or ARGB hex text, and Configuraciones reads both back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints at once so OnPaintBackground draws the gradient with the new colours.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of the plain background. LinearGradientBrush throws on a zero-width or zero-height
    ''' rectangle, such as a minimized window, and the empty Catch skips painting in that case.
    ''' Finally still disposes a brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to the client area, so a resize must repaint the whole form or
    ''' stretched areas would keep the old gradient.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder, using the "add" entries under
    ''' configuration/Usuario. The key equal to the form Name holds "1" for maximized and anything
    ''' else for normal. The keys Name+"Color1" and Name+"Color2" hold colour names. A missing file,
    ''' a missing element or an "add" without key or value raises an exception out of Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ejecutable As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim camino As String = ejecutable.Location
        Dim d As String = camino
        d = System.IO.Path.GetDirectoryName(camino)
        Dim archivo As System.IO.FileInfo
        archivo = New System.IO.FileInfo(d & "\" & "ElriVo.xml")
        Dim nombreArchivo As String = archivo.FullName
        Dim documento As Xml.XmlDocument
        documento = New Xml.XmlDocument
        documento.Load(nombreArchivo)
        Dim documentElement As Xml.XmlNode = documento.Item("configuration").Item("Usuario")
        Dim nodo As Xml.XmlNode
        For Each nodo In documentElement
            If nodo.Name = "add" Then
                ' One entry can match at most one of the three key tests, so each "add" sets at
                ' most one thing; if a key appears twice, the later entry wins.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reloads the file from disk rather than reusing anything from Configuraciones. It edits only
    ''' "add" entries that already exist with a matching key, so missing keys are never created. Any
    ''' failure loading or saving the file propagates out of the Closing event.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ejecutable As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim camino As String = ejecutable.Location
        Dim d As String = camino
        d = System.IO.Path.GetDirectoryName(camino)
        Dim archivo As System.IO.FileInfo
        archivo = New System.IO.FileInfo(d & "\" & "ElriVo.xml")
        Dim nombreArchivo As String = archivo.FullName
        Dim documento As Xml.XmlDocument
        documento = New Xml.XmlDocument
        documento.Load(nombreArchivo)
        Dim documentElement As Xml.XmlNode = documento.Item("configuration").Item("Usuario")
        Dim nodo As Xml.XmlNode
        For Each nodo In documentElement
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized and normal both store "0"; only "1" maximizes again in
                    ' Configuraciones, so a form closed while minimized reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document to the same path, so entries for other forms come through
        ' unchanged.
        documento.Save(archivo.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by Texto; character 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Leaves the form filtering branch 001 through 001, with no lower date and today as the upper
    ''' date. It also clears the shared lookup result Campo_clave_tablas and puts the caret in the
    ''' first branch box.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = "001"
        TextBox2.Text = "001"
        TextBox1.Tag = 1
        TextBox2.Tag = 1
        Label5.Text = ""
        Label6.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Now.ToShortDateString
        Campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub

    Private Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Ingreso"
        Label4.Text = "Hasta Ingreso"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' Texto runs once per Load, so Salir is attached once; calling Texto a second time would
        ' attach it twice.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last so the saved window state and colours override whatever Texto and
    ''' Limpiar left. If it throws, the rest of Load has already run.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Order matters: infRangoProductoPorSucursal reads the condicion and orden fields that the
        ' two calls before it fill.
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            infRangoProductoPorSucursal()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is dropped. Enter (13) and '*' (42) are acted on
        ' only if StringCadena contains them.
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox2.Focus()
            End If
            If keyAscii = 42 Then
                ' '*' opens a SUCURSAL lookup. When something is chosen (key not "0"), the key
                ' goes to Tag, the branch number to Text and the description to Label5. Either way
                ' the '*' itself is discarded.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If
                keyAscii = 0
            End If
        End If
        ' Marking the event handled stops the rejected or consumed character from reaching the
        ' text box.
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filtering and lookup as TextBox1, for the upper branch bound; Enter moves on to Fecha1
    ''' and the description goes to Label6.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Fecha1.Focus()
            End If
            If keyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label6.Text = Campo_descripcion_tablas
                End If
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Other characters are not marked handled and still reach the date control; '*' only shows the
    ''' control's own message.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Fecha2.Focus()
        End If
        If keyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If keyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Arrow navigation across the four KeyDown handlers: Up from TextBox1 wraps to Fecha2, and
    ''' Down from Fecha2 reaches cmdMostrar.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.cmdMostrar.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label5, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Each check runs only when both of its bounds are filled, so an empty bound always passes.
    ''' Branch bounds compare as text, not numbers: "009" to "010" passes because "010" sorts after
    ''' "009" at the second character. Dates compare through FechaDate.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Example: TextBox1 "001", TextBox2 "005" and no dates give "AND S.NUMSUCURSAL &gt;= '001' AND
    ''' S.NUMSUCURSAL &lt;= '005' ". Replace doubles every single quote, so a quote typed in a box
    ''' stays inside the SQL string literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text, "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text, "'", "''") & "'"
        End If

        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The range is widened to whole days, with the lower bound at 00:00:00 and the upper
            ' at 23:59:59, so rows entered at any time on the last day are included.
            condicion = condicion + "AND P.FECHAINGRESO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND P.FECHAINGRESO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub
    Private Sub ArmarOrden()
        orden = ""
    End Sub

    ''' <summary>
    ''' A new viewer and report object are created on every click, so each click opens another
    ''' maximized window. The branch descriptions from Label5 and Label6 and the raw date strings go
    ''' along with condicion and orden; d1 is always passed empty.
    ''' </summary>
    Private Sub infRangoProductoPorSucursal()
        Dim d1 As String = ""

        Ver = New VerInformes
        reporte = New Reportes.infRangoProductoPorSucursalDep
        reporte.SetDataSource(informe.infRangoProductoPorSucursal_Dep(Label5.Text, Label6.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, orden, d1))
        ' Hides the report's group tree pane in the viewer.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        ' se envia el reporte procesado al formulario
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Moves the selection through three fields of two, two and four characters separated by one
    ''' character each. When the caret reaches position 2 it selects the two characters from 3; at 5
    ''' it selects the four characters from 6. sender is used late-bound, and the String posicion is
    ''' compared against the integer cases.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim posicion As String = sender.SelectionStart
        Select Case posicion
            Case 2
                sender.Select(3, 2)

            Case 5
                sender.Select(6, 4)
        End Select
    End Sub
    ''' <summary>
    ''' Selecting the first two characters on focus lets typing overwrite the first field, and
    ''' TextChanged then moves on to the next ones.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        sender.Select(0, 2)
    End Sub
End Class
End Namespace
