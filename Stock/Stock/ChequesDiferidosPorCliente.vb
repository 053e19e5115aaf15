' Lets the user pick a due-date range, turns it into an SQL filter and opens a report of deferred
' cheques in a separate maximized viewer window. Load runs Texto, Limpiar, AsignarEventos and then
' Configuraciones, so the XML preferences are applied last. Preferences are read from ElriVo.xml
' in the executing assembly's folder. That file holds the window state and the two background
' gradient colours, which are read at Load and written back on Closing. The Mostrar button runs
' Validaciones, then ArmarCondicion, then infResumenVentasCliente, and the shared condicion field
' carries the filter between the last two.
Namespace Stock
Partial Public Class ChequesDiferidosPorCliente
    Dim i As Integer
    ''' <summary>
    ''' SQL fragment that ArmarCondicion rebuilds on every Mostrar click. It is empty when both date
    ''' boxes are blank.
    ''' </summary>
    Dim condicion As String = ""
    Dim condicioncliente As String = ""
    Dim orden As String
    Dim grupo As String
    Dim resumen As Integer
    ''' <summary>
    ''' Colour names written back to the XML on Closing. They are assigned only in ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer

    ''' <summary>
    ''' Refreshes so the gradient is repainted with the new colour, and records both colour names
    ''' for _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush
        ' If ClientRectangle is empty, for example while minimized, the gradient brush constructor
        ' throws. The empty Catch swallows that, so nothing is painted, and Finally disposes the
        ' brush only if it was created.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Repaints the whole form so the gradient stretches over the new client area.
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        'Para las Preferencias
        Dim ArchivoXml As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim archivo As String = ArchivoXml.Location
        Dim nombre As String = archivo
        nombre = System.IO.Path.GetDirectoryName(archivo)

        ' Load throws if this file is missing. Each "add" node under configuration/Usuario must
        ' carry both key and value attributes.
        Dim app = New IO.FileInfo(nombre + "\ElriVo.xml")
        Dim ThisDocument As New System.Xml.XmlDocument
        ThisDocument.Load(app.FullName)

        For Each oNode As System.Xml.XmlNode In ThisDocument("configuration")("Usuario")
            If oNode.Name = "add" Then
                ' A key equal to the form name stores the window state: "1" means maximized and
                ' any other value means normal.
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                ' ****Se le asigna a ese Formulario el objeto en el XML****
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' FromName does not fail on an unknown name. It returns a colour with all ARGB
                    ' components zero.
                    TopLeftColor.Color = Drawing.Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: the same nodes are updated in place and the whole file is saved
    ''' back. Keys that are absent from the XML are never added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ArchivoXml As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim archivo As String = ArchivoXml.Location
        Dim nombre As String = archivo
        nombre = System.IO.Path.GetDirectoryName(archivo)

        Dim app = New IO.FileInfo(nombre + "\ElriVo.xml")
        Dim ThisDocument As New System.Xml.XmlDocument
        ThisDocument.Load(app.FullName)

        For Each oNode As System.Xml.XmlNode In ThisDocument("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                'se guardan los colores personalizados en el archivo xml de Datos
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ThisDocument.Save(app.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim indice As Short
        indice = Asc(e.KeyChar)
        ' 27 is the Escape character, so pressing Escape closes the form.
        If indice = 27 Then
            Me.Close()
        End If
    End Sub

    Sub Limpiar()
        Fecha1.Text = ""
        Fecha2.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' The string is parsed with the current culture. It means the first of the current month
        ' only where the culture puts the day first.
        Fecha1.Text = CDate("01/" & Now.Month & "/" & Now.Year).ToShortDateString
        ' DaysInMonth gives the last day, for example 29 for February in a leap year, so the
        ' default range covers the whole current month.
        Fecha2.Text = New Date(Now.Year, Now.Month, Date.DaysInMonth(Now.Year, Now.Month)).ToShortDateString
    End Sub

    Sub Texto()
        Label17.Text = "Desde Fecha Vencimiento"
        Label18.Text = "Hasta Fecha Vencimiento"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir 'esto me sirve para que se cierre el formulario con la tecla ESCAPE
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Dim pasa As Boolean
        pasa = Validaciones()
        If pasa = True Then
            ArmarCondicion()
            infResumenVentasCliente()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim indice As Short
        indice = Asc(e.KeyChar)
        ' Enter (13) moves on to the second date. An asterisk (42) shows the control's Mensaje
        ' text.
        If indice = 13 Then
            Fecha2.Focus()
        End If
        If indice = 42 Then 'Si presionan la Tecla *
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim indice As Short
        indice = Asc(e.KeyChar)
        If indice = 13 Then
            cmdMostrar.Focus()
        End If
        If indice = 42 Then 'Si presionan la Tecla *
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        ' Both Up and Down jump to the other date box. Setting Handled stops the control from
        ' acting on the arrow key itself.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Private Function Validaciones() As Boolean
        ' The order is checked only when both dates are filled. A blank field always passes and
        ' leaves that side of the range open.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub FlatCheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox4.CheckedChanged
    End Sub

    Private Sub ArmarCondicion()
        condicion = ""
        condicioncliente = ""
        ' Blank-checks use Text but the values come from FechaCadena. Quotes are doubled so a
        ' quote cannot end the SQL literal. With both dates set, the result is " AND
        ' CAST(CR.FECHAVCTO AS DATETIME) BETWEEN ... AND ...". The leading AND means the fragment
        ' is appended to a query that already has a WHERE clause.
        If (Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0) Then
            condicion += " AND CAST(CR.FECHAVCTO AS DATETIME) BETWEEN CAST('" &
            Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND  CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        ' Only the start date is present, so the range is open at the end.
        If (Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0) Then
            condicion += " AND CAST(CR.FECHAVCTO AS DATETIME) >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        ' Only the end date is present, so the range is open at the start.
        If (Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0) Then
            condicion += " AND CAST(CR.FECHAVCTO AS DATETIME) <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
    End Sub

    Private Sub infResumenVentasCliente()
        Dim tipoResumen As Integer
        ' The checkbox picks the report mode passed to the data query: 1 when checked, otherwise
        ' 0.
        If FlatCheckBox4.Checked Then
            tipoResumen = 1
        Else : tipoResumen = 0
        End If
        ' A new viewer and report are built on each click, so earlier report windows stay open on
        ' their own. The raw date texts are passed to the query alongside condicion, which must
        ' already be rebuilt by ArmarCondicion.
        Ver = New VerInformes
        reporte = New Reportes.InfChequeCliente
        reporte.SetDataSource(informe.InfCajaChequesDiferidos(Fecha1.Text, Fecha2.Text,
        condicion, tipoResumen))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
