' Sets up a report form that collects a date range plus "from/to" ranges over two lookup codes,
' then builds SQL filter fragments and shows the result as a Crystal report. On load it sets
' captions, clears the inputs, and reads window state and gradient colours from ElriVo.xml beside
' the executable; on close it writes them back to the same file. Enter and the Up/Down arrow keys
' move focus through a fixed loop of fields, and '*' opens a lookup. cmdMostrar runs
' ArmarCondicion to fill condicion and condicion2, then infRangoCargaMensual passes both to the
' report builder.
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class RangoCargaMensualCobrado
    Inherits System.Windows.Forms.Form

    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    ''' <summary>
    ''' tipo is passed to the report call but is never assigned in this class, so it is always 0
    ''' there.
    ''' </summary>
    Dim i, tipo As Integer
    ''' <summary>
    ''' condicion and condicion2 are filled by ArmarCondicion and read only by infRangoCargaMensual,
    ''' so ArmarCondicion must run first. Color1 and Color2 hold colour names (Color.Name) that
    ''' _Closing writes to the XML file.
    ''' </summary>
    Dim condicion, condicion2, orden, Color1, Color2 As String

    ''' <summary>
    ''' Handles only BottomRightColor. _Closing also assigns Color1 and Color2 from the current
    ''' colours before writing them back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged
        ' Refresh repaints the whole form so OnPaintBackground redraws the gradient with the new
        ' colour.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub


    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            Try
                ' The gradient runs diagonally from TopLeftColor to BottomRightColor across the
                ' client area. An empty client rectangle, such as when the form is minimized,
                ' makes the brush constructor throw. The empty Catch then leaves the background
                ' unpainted, while Finally still disposes any brush that was created.
                brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                Me.TopLeftColor.Color, _
                Me.BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Without this, a resized form would keep the stretched or partial gradient from its
        ' previous size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file must exist and contain
    ''' configuration/Usuario, and every "add" child needs key and value attributes, or this throws.
    ''' A key equal to the form's Name with value "1" opens the form maximized. The keys Name &amp;
    ''' "Color1" and Name &amp; "Color2" hold colour names.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Exe As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim fic As String = Exe.Location
        Dim ruta As String = fic
        ruta = Path.GetDirectoryName(fic)
        Dim file As New IO.FileInfo(ruta & "\ElriVo.xml")
        Dim myXmlDocument As New XmlDocument
        myXmlDocument.Load(file.FullName)
        Dim nodo As XmlNode
        ' Elements other than "add" are skipped. The three key checks are independent, so one
        ' configuration entry can set the window state and a separate entry can set each colour.
        For Each nodo In myXmlDocument.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' If a colour key is absent, the colour set in the designer stays.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' These are read from the controls again here, because ColorChanged runs only for
        ' BottomRightColor and Color1 could otherwise be stale.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Dim Exe As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim fic As String = Exe.Location
        Dim ruta As String = fic
        ruta = Path.GetDirectoryName(fic)
        ' The file is loaded again rather than cached, so entries written by other code since the
        ' form opened are kept. Only existing "add" entries are updated; a missing key is not
        ' added, and a missing file or section throws during closing.
        Dim file As New IO.FileInfo(ruta & "\ElriVo.xml")
        Dim myXmlDocument As New XmlDocument
        myXmlDocument.Load(file.FullName)
        Dim nodo As XmlNode
        For Each nodo In myXmlDocument.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' The stored value is "1" for maximized and "0" otherwise, the same values
                        ' Configuraciones reads.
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
        Next
        myXmlDocument.Save(file.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is Escape. Texto attaches this handler to the form's KeyPress.
        If KeyAscii = 27 Then Me.Close()
    End Sub

    Private Sub Limpiar()
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label13.Text = ""
        Label12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        ' ResetText clears the control first, then both dates are set to today, so the default
        ' range is the current day.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        Fecha1.Focus()
    End Sub
    Private Sub Texto()
        Label11.Text = "Desde Rendidor"
        Label9.Text = "Hasta Rendidor"
        Label5.Text = " Desde Fecha"
        Label23.Text = "Hasta Fecha"
        Label34.Text = "Desde Zona Impositiva"
        Label33.Text = "Hasta Zona Impositiva"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' AddHandler runs on every call to Texto; _Load is the only caller shown.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are set and fields cleared before Configuraciones, so the saved window state
        ' and colours are applied last.
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Fecha1.Focus()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Validaciones returns True unconditionally, so the report always runs with whatever the
        ' fields contain.
        If Validaciones() = True Then
            ArmarCondicion()
            infRangoCargaMensual()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is zeroed and swallowed. Enter (13) and '*' (42)
        ' therefore only have an effect when StringCadena contains them, because the 42 check runs
        ' after this filter.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Campo_clave_tablas and the other Campo_* values are read after Buscar_Tabla returns.
            ' A zero key leaves the box, its Tag and its label unchanged.
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            ' Zeroing here marks the '*' as handled, so it is never typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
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
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' With Enter, focus moves Fecha1 → Fecha2 → TextBox6 → TextBox5 → TextBox15 →
                ' TextBox16 → cmdMostrar.
                TextBox5.Focus()
            End If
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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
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

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Copying the start date into Fecha2 makes a single-day range the default once Enter
            ' is pressed.
            Fecha2.Text = Fecha1.Text
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            ' '*' in a date field shows the control's own Mensaje text through Mensaje instead of
            ' opening a lookup.
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        ' Down moves focus through the loop Fecha1, Fecha2, TextBox6, TextBox5, TextBox15,
        ' TextBox16 and back to Fecha1; Up goes the opposite way. Setting Handled keeps the arrow
        ' key from also moving the caret.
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
                Fecha1.Focus()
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

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' descripcion_rango receives the box, its description label, the number column, table and
        ' description column, and EmpCodigo. Its returned text is passed to Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo), Nothing)
    End Sub


    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Function Validaciones() As Boolean
        Return True
    End Function

    Private Sub ArmarCondicion()
        condicion = ""
        condicion2 = ""
        ' Each single quote is doubled so it can sit inside the quoted SQL literals below. The
        ' Length tests still look at the raw text.
        Dim desdeCiudad As String = TextBox15.Text.Replace("'", "''")
        Dim hastaCiudad As String = TextBox16.Text.Replace("'", "''")
        Dim desdeSucursal As String = TextBox6.Text.Replace("'", "''")
        Dim hastaSucursal As String = TextBox5.Text.Replace("'", "''")
        ' For each range, both bounds give ">= and <=", one bound gives a single comparison, and
        ' none adds nothing. Each fragment starts with AND, so it can only follow an existing
        ' predicate. Values are compared as quoted strings; for example, from 5 to 9 gives "AND
        ' CU.NUMCIUDAD >= '5' AND CU.NUMCIUDAD <= '9' ".
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD >= '" & desdeCiudad & "' AND CU.NUMCIUDAD <= '" & hastaCiudad & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD >= '" & desdeCiudad & "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD <= '" & hastaCiudad & "' "
        End If

        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB >= '" & desdeSucursal & "' AND SCO.NUMSUCURSALCOB <= '" & hastaSucursal & "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB >= '" & desdeSucursal & "'"
        End If
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB <= '" & hastaSucursal & "' "
        End If
        ' condicion2 copies the city and branch filters before any date filter is added. The two
        ' strings then differ only in the date column: V.FECHAVENTA for condicion and
        ' COB.FECHACOBRO for condicion2.
        condicion2 = condicion

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The start date is padded to 00:00:00 and the end date to 23:59:59, so both end days
            ' are included whole. For example, 01/03 to 31/03 covers every time stamp on 31/03 up
            ' to 23:59:59. An empty FechaCadena drops that bound.
            condicion = condicion & "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CAST(V.FECHAVENTA AS DATETIME) <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
            condicion2 = condicion2 & "AND COB.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CAST(COB.FECHACOBRO AS DATETIME) <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
            condicion2 = condicion2 & "AND COB.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
            condicion2 = condicion2 & "AND COB.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub

    Private Sub infRangoCargaMensual()
        ' Each call makes a new viewer and report, so every click opens a separate window.
        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.infControlCargaMens
        orden = ""
        If orden <> "" Then
            orden = orden & ", "
        End If
        ' The description labels, not the typed codes, go in as the first two arguments, and the
        ' raw FechaCadena strings are passed as well as the filters. "TOTAL COBRADO" is a fixed
        ' literal.
        Principal.reporte.SetDataSource(informe.infControlCargaMensualCobrado(Label13.Text, Label12.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, 0, condicion, condicion2, orden, 0, tipo, "TOTAL COBRADO"))


        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.GotFocus, TextBox16.GotFocus, TextBox5.GotFocus, TextBox6.GotFocus
        Dim aux As TextBox
        aux = CType(sender, TextBox)
        ' Selecting all the existing text means the next keystroke replaces the code rather than
        ' adding to it.
        If aux.Text.Length > 0 Then
            aux.SelectAll()
        End If
    End Sub
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        ' SelectionStart is stored as a String and compared with numeric cases, which relies on
        ' late binding, as do the sender.Select calls. When the caret reaches index 2, the two
        ' characters at index 3 are selected; at index 5, the four characters at index 6 are
        ' selected.
        Dim n As String = sender.SelectionStart
        Select Case (n)
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' Each date field starts with its first two characters selected, so typing overwrites
        ' them.
        sender.Select(0, 2)
    End Sub
End Class
End Namespace
