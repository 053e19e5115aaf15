' Collects filter criteria for a received-cheques report: a date range, a client range and a bank
' range. It validates them, turns them into two SQL condition fragments and hands both to the
' report source shown in a maximized viewer. The client boxes keep the looked-up CODCLIENTE in
' their Tag when validated, and ArmarCondicion reads those Tags, so validation must run before the
' report is built. On load, fields are reset and the window state and gradient colours are read
' from ElriVo.xml; on closing, they are written back. Arrow, Enter and '*' keys move focus between
' fields and open client searches.
Imports System
Imports System.Reflection
Imports System.IO
Imports System.ComponentModel
Imports System.Xml
Imports Funcion.Funcion
Imports System.Windows.Forms
Imports System.Drawing
Imports Reportes

Namespace Stock
Partial Public Class ControlChequesClientes
    ''' <summary>
    ''' WHERE fragment on the CCR alias, rebuilt from scratch by each ArmarCondicion call and read
    ''' by ba.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Same filters as condiciones but on the CR alias; the client and bank clauses are identical,
    ''' and only the date column's alias differs.
    ''' </summary>
    Dim condiciones2 As String = ""
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml by _Closing.
    ''' </summary>
    Dim Color1, Color2 As String
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Set from outside the form; a value of 1 makes ba filter on other date columns instead of
    ''' FECHAVCTO.
    ''' </summary>
    Public _Tipo As Byte
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh repaints through OnPaintBackground so the new gradient shows at once.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' instead of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws on an empty rectangle, as when the form is minimized; the
            ' empty Catch lets painting skip that case.
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            Dim rect As System.Drawing.Rectangle = Me.ClientRectangle
            e.Graphics.FillRectangle(br, rect)
        Catch
        Finally
            ' Finally releases the brush whether painting succeeded or threw.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Repaints on resize because the gradient is sized to ClientRectangle and would otherwise
        ' keep its old extent.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-form settings from ElriVo.xml beside the executing assembly, under
    ''' configuration/Usuario. The key equal to the form name holds "1" for maximized and anything
    ''' else for normal. The keys name+"Color1" and name+"Color2" hold the gradient colours. A key
    ''' that is absent leaves the designer default.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assemblies As [Assembly] = [Assembly].GetExecutingAssembly
        Dim file As String = assemblies.Location
        Dim leeRuta As String = file

        leeRuta = Path.GetDirectoryName(file)
        Dim Lee3 As New FileInfo(leeRuta & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(Lee3.FullName)
        Dim node As XmlNode
        ' Walks every child of configuration/Usuario; only "add" nodes whose key matches this
        ' form's name, or that name plus Color1 or Color2, change anything.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the settings back into ElriVo.xml. Only existing "add" nodes are updated; a missing
    ''' key is never created. Color1 and Color2 hold whatever the last ColorChanged stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assemblies As [Assembly] = [Assembly].GetExecutingAssembly
        Dim file As String = assemblies.Location
        Dim leeRuta As String = file

        ' Reloads the file from disk rather than reusing the copy read at load, so other keys in
        ' it are saved as they currently are.
        leeRuta = Path.GetDirectoryName(file)
        Dim Lee3 As New FileInfo(leeRuta & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(Lee3.FullName)
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Saves "1" for maximized and "0" otherwise, matching the test in
                    ' Configuraciones, which treats anything but "1" as normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves even when no key matched, rewriting the file unchanged.
        doc.Save(Lee3.FullName)
    End Sub

    ''' <summary>
    ''' Attached by texto; character 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nav As Short
        nav = Asc(e.KeyChar)
        If nav = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every criterion: the first radio button is checked and both dates are set to today,
    ''' so by default the date filter covers only the current day.
    ''' </summary>
    Public Sub Limpiar()
        Me.RadioButton1.Checked = True
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        Me.txtClienteDesde.Text = ""
        Me.txtClienteHasta.Text = ""
        ' Clearing the text is enough to drop the bank filter, because ArmarCondicion tests Text
        ' length, not Tag.
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.lblSucursalDesde.Text = ""
        Me.lblSucursalHasta.Text = ""
        Me.Label1.Text = ""
        Me.Label2.Text = ""
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips and attaches the Escape handler; it is called once from _Load,
    ''' and a second call would attach Salir again.
    ''' </summary>
    Public Sub texto()
        RadioButton1.Text = "Ambos"
        RadioButton2.Text = "Débitos"
        RadioButton3.Text = "Cobranzas"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Limpiar runs before Configuraciones, so stored settings change only window state and
    ''' colours, never the reset criteria.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Me.cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(sender As Object, e As EventArgs) Handles cmdMostrar.Click
        ' Validaciones must pass before the condition strings are built, and ba reads the strings
        ' ArmarCondicion just built, so this order is required.
        If Validaciones() Then
            ArmarCondicion()
            ba()
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim nav As Short
        nav = Asc(e.KeyChar)
        ' Enter (13) moves on to the next field; '*' (42) shows the date control's message
        ' instead.
        If nav = 13 Then
            Me.Fecha2.Focus()
        End If
        If nav = 42 Then
            Principal.Mensaje(Me.Fecha1.Mensaje)
        End If
    End Sub

    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim nav As Short
        nav = Asc(e.KeyChar)
        If nav = 13 Then
            Me.txtClienteDesde.Focus()
        End If
        If nav = 42 Then
            Principal.Mensaje(Me.Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move focus around the same ring the Enter key follows; Up from the first date
    ''' wraps to the last client box.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtClienteHasta.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtClienteDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Shows the date control's message when focus leaves the field.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Me.Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Me.Fecha2.Mensaje)
        ' An emptied end date is reset to today, so it never stays blank after validation; the
        ' start date has no such reset.
        If Me.Fecha2.FechaCadena = "" Then
            Me.Fecha2.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Each call creates a new viewer and report, so pressing Mostrar again opens another window
    ''' instead of refreshing the first.
    ''' </summary>
    Public Sub ba()
        Ver = New VerInformes
        Reporte = New infConsultaChequesRecibidos
        If _Tipo = 1 Then
            ' With _Tipo = 1 the date clause is retargeted: CCR.FECHAVCTO becomes CI.FECINGRESO in
            ' the first fragment and CR.FECHAVCTO becomes CB.FECHACOBRO in the second; Replace is
            ' case-sensitive, so it relies on the exact upper-case text ArmarCondicion writes.
            Reporte.SetDataSource(informe.infConsutaChequesRecibidos(Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.lblSucursalDesde.Text, Me.lblSucursalHasta.Text, Me.Label1.Text, Me.Label2.Text, condiciones.Replace("CCR.FECHAVCTO", "CI.FECINGRESO"), condiciones2.Replace("CR.FECHAVCTO", "CB.FECHACOBRO")))
        Else
            Reporte.SetDataSource(informe.infConsutaChequesRecibidos(Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.lblSucursalDesde.Text, Me.lblSucursalHasta.Text, Me.Label1.Text, Me.Label2.Text, condiciones, condiciones2))
        End If
        ' Hides the group tree and maximizes the viewer before showing it modelessly.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


    ''' <summary>
    ''' Each of the three ranges yields a pair of bounds when both ends are filled, one bound when
    ''' only one is, and nothing when both are empty. For example, only txtClienteDesde filled with
    ''' Tag 15 appends " AND C.CODCLIENTE &gt;= 15 " to both fragments.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condiciones2 = ""
        If Me.txtClienteDesde.Text.Length <> 0 And Me.txtClienteHasta.Text.Length <> 0 Then
            ' Bounds use the Tag values, not the typed text, so the client boxes must have been
            ' validated to hold CODCLIENTE.
            condiciones = condiciones & " AND C.CODCLIENTE >= " & Me.txtClienteDesde.Tag & " AND C.CODCLIENTE <= " & Me.txtClienteHasta.Tag & " "
            condiciones2 = condiciones2 & " AND C.CODCLIENTE >= " & Me.txtClienteDesde.Tag & " AND C.CODCLIENTE <= " & Me.txtClienteHasta.Tag & " "
        End If
        If Me.txtClienteDesde.Text.Length <> 0 And Me.txtClienteHasta.Text.Length = 0 Then
            condiciones = condiciones & " AND C.CODCLIENTE >= " & Me.txtClienteDesde.Tag & " "
            condiciones2 = condiciones2 & " AND C.CODCLIENTE >= " & Me.txtClienteDesde.Tag & " "
        End If
        If Me.txtClienteDesde.Text.Length = 0 And Me.txtClienteHasta.Text.Length <> 0 Then
            condiciones = condiciones & " AND C.CODCLIENTE <= " & Me.txtClienteHasta.Tag & " "
            condiciones2 = condiciones2 & " AND C.CODCLIENTE <= " & Me.txtClienteHasta.Tag & " "
        End If

        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & " AND B.CODBANCO >= " & Me.TextBox1.Tag & " AND B.CODBANCO <= " & Me.TextBox2.Tag & " "
            condiciones2 = condiciones2 & " AND B.CODBANCO >= " & Me.TextBox1.Tag & " AND B.CODBANCO <= " & Me.TextBox2.Tag & " "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & " AND B.CODBANCO >= " & Me.TextBox1.Tag & " "
            condiciones2 = condiciones2 & " AND B.CODBANCO >= " & Me.TextBox1.Tag & " "
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & " AND B.CODBANCO <= " & Me.TextBox2.Tag & " "
            condiciones2 = condiciones2 & " AND B.CODBANCO <= " & Me.TextBox2.Tag & " "
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' CONVERT style 103 renders the due date as dd/mm/yyyy without its time, and casting
            ' back compares whole days; BETWEEN includes both end dates.
            condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), CCR.FECHAVCTO, 103) AS DATETIME) BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME ) "
            condiciones2 = condiciones2 & " AND CAST(CONVERT(VARCHAR(10), CR.FECHAVCTO, 103) AS DATETIME) BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), CCR.FECHAVCTO, 103) AS DATETIME) >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME ) "
            condiciones2 = condiciones2 & " AND CAST(CONVERT(VARCHAR(10), CR.FECHAVCTO, 103) AS DATETIME) >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), CCR.FECHAVCTO, 103) AS DATETIME) <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME ) "
            condiciones2 = condiciones2 & " AND CAST(CONVERT(VARCHAR(10), CR.FECHAVCTO, 103) AS DATETIME) <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME ) "
        End If
    End Sub

    Public Function Validaciones() As Boolean
        ' Client numbers are compared as numbers when both are numeric, otherwise as strings,
        ' character by character.
        If Me.txtClienteDesde.Text.Trim.Length <> 0 And Me.txtClienteHasta.Text.Trim.Length <> 0 Then
            ' With "9" and "10" both numeric, 9 > 10 is false and the range is accepted; with "A9"
            ' and "B1", the string test "A9" > "B1" is false and it is accepted too.
            If (IsNumeric(Me.txtClienteDesde.Text) AndAlso IsNumeric(Me.txtClienteHasta.Text) AndAlso CDec(Me.txtClienteDesde.Text) > CDec(Me.txtClienteHasta.Text)) OrElse (Not (IsNumeric(Me.txtClienteDesde.Text) AndAlso IsNumeric(Me.txtClienteHasta.Text)) AndAlso Me.txtClienteDesde.Text > Me.txtClienteHasta.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.txtClienteHasta.Focus()
                Return False
            End If
        End If
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            ' Bank values are compared only as strings, so "9" and "10" are rejected because "9"
            ' sorts after "10".
            If Me.TextBox1.Text > Me.TextBox2.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' Dates are compared through FechaDate, not as text, so the day-first string form does
            ' not affect ordering.
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Principal.Mensaje("La fecha desde debe ser Menor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub txtClienteDesde_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClienteDesde.KeyPress
        Dim nav As Short
        nav = Asc(e.KeyChar)
        If nav = 42 Then
            ' '*' opens the search over CLIENTES; a nonzero Campo_clave_tablas means a row was
            ' chosen, and its Campo_numero_tablas is copied into the box.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.txtClienteDesde.Text = Campo_numero_tablas
                ' Validated is called directly because focus does not leave the box, and Tag and
                ' the name label must be filled before the report is built.
                txtClienteDesde_Validated(Nothing, Nothing)
            End If
            ' Handled keeps the '*' from being typed into the box.
            e.Handled = True
        End If
        If nav = 13 Then
            Me.txtClienteHasta.Focus()
        End If
        ' A null character (0) is swallowed rather than inserted.
        If nav = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtClienteDesde_Validated(sender As System.Object, e As System.EventArgs) Handles txtClienteDesde.Validated
        If Me.txtClienteDesde.Text.Trim <> "" Then
            ' Tag gets CODCLIENTE for the typed NUMCLIENTE, and the label shows its APELLIDO;
            ' single quotes are doubled before being embedded in the query.
            Me.txtClienteDesde.Tag = funcion.ConsultarDatoRapido("select CODCLIENTE from CLIENTES where NUMCLIENTE = '" & Me.txtClienteDesde.Text.Replace("'", "''") & "' ")
            ' An emptied box keeps its old Tag and label, but no clause is built from it because
            ' ArmarCondicion checks the text length first.
            Me.lblSucursalDesde.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(APELLIDO), '') from CLIENTES where NUMCLIENTE = '" & Me.txtClienteDesde.Text.Replace("'", "''") & "' ")
        End If
    End Sub


    Private Sub txtClienteHasta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClienteHasta.KeyPress
        Dim nav As Short
        nav = Asc(e.KeyChar)
        If nav = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                ' Mirrors the start-client search, filling the end client box and then its Tag and
                ' label.
                Me.txtClienteHasta.Text = Campo_numero_tablas
                txtClienteHasta_Validated(Nothing, Nothing)
            End If
            e.Handled = True
        End If
        If nav = 13 Then
            ' Enter on the last client box goes straight to the Mostrar button, skipping the bank
            ' boxes.
            Me.cmdMostrar.Focus()
        End If
        If nav = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtClienteHasta_Validated(sender As System.Object, e As System.EventArgs) Handles txtClienteHasta.Validated
        If Me.txtClienteHasta.Text.Trim <> "" Then
            ' Same lookup as for the start client; the Tag is the upper bound ArmarCondicion uses.
            Me.txtClienteHasta.Tag = funcion.ConsultarDatoRapido("select CODCLIENTE from CLIENTES where NUMCLIENTE = '" & Me.txtClienteHasta.Text.Replace("'", "''") & "' ")
            Me.lblSucursalHasta.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(APELLIDO), '') from CLIENTES where NUMCLIENTE = '" & Me.txtClienteHasta.Text.Replace("'", "''") & "' ")
        End If
    End Sub


    Private Sub cmdMostrar_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdMostrar.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                ' Up from Mostrar returns to the end client box, closing the arrow-key ring.
                Me.txtClienteHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub cmdLimpiar_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdLimpiar.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' Down from Limpiar wraps to the first date field.
                Me.Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub txtSucursalDesde_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClienteDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtClienteHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtSucursalHasta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClienteHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtClienteDesde.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the end client box continues into the first bank box, unlike Enter,
                ' which jumps to Mostrar.
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub _GotFocus(sender As Object, e As EventArgs) Handles _
        txtClienteDesde.GotFocus, _
        txtClienteHasta.GotFocus, _
        TextBox1.GotFocus, _
        TextBox2.GotFocus
        ' Selecting all existing text on focus lets a new value replace it by typing.
        Dim Text As TextBox = CType(sender, TextBox)
        If Text.Text.Length > 0 Then
            Text.SelectAll()
        End If
    End Sub

    Private Sub Fecha_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        ' Late-bound access to the date control; once the caret reaches position 2 or 5, the next
        ' dd/mm/yyyy segment is selected, which is the month (3,2) or the year (6,4), so typing
        ' overwrites it.
        Dim SelectionStart As String = sender.SelectionStart
        Select Case SelectionStart
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(sender As Object, e As EventArgs) Handles fecha1.GotFocus, fecha2.GotFocus
        ' Focus starts with the first two characters, the day, selected.
        sender.Select(0, 2)
    End Sub

End Class
End Namespace
