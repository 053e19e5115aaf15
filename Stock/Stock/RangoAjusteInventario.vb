' Collects a branch number and an optional date range, turns them into a SQL filter fragment, and
' opens an inventory-adjustment report in a separate viewer window. On load the form wires shared
' events, resets its inputs, sets its captions, then reads its window state and background
' gradient colors from ElriVo.xml beside the executable. On closing it writes the window state and
' the last chosen colors back into the same file. The Mostrar button runs Validaciones, then
' ArmarCondicion, which fills the condiciones field, then DiferenciaInventario, which reads that
' field. Up/Down and Enter move focus through the branch box and the two date fields.
Option Strict Off
Option Explicit On
Imports Reportes
Imports BD.Seguridad
Namespace Stock
Partial Public Class RangoAjusteInventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SQL fragment rebuilt by ArmarCondicion on every report request. Every clause starts with
    ''' AND, and the string stays empty when no filter applies.
    ''' </summary>
    Dim condiciones As String = ""
    Private canDecimales As Integer

    ''' <summary>
    ''' Repaints with the new colors and records their names in Color1/Color2, the only values
    ''' _Closing writes back for the two color keys.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

            Me.Refresh()

            Color1 = TopLeftColor.Color.Name.ToString
            Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any exception while building or filling is swallowed, and Finally disposes the brush only if
    ''' it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As System.Drawing.Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally

            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A resize changes ClientRectangle, so the gradient must be repainted for the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
            Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the add elements under configuration/Usuario in ElriVo.xml, matching on their key
    ''' attribute. A missing file makes Load throw. A missing configuration or Usuario element makes
    ''' the For Each fail on Nothing. Either exception propagates out of _Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim AssemblyLocation As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim ConfigFile As System.IO.FileInfo
        ConfigFile = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(AssemblyLocation) & "\ElriVo.xml")

        Dim XL As New Xml.XmlDocument

        XL.Load(ConfigFile.FullName)

        Dim Nodo As Xml.XmlNode

        For Each Nodo In XL("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventario" Then
                    ' Only the exact value "1" maximizes; any other value gives a normal window.
                    If Nodo.Attributes.GetNamedItem("value").Value = CStr(1) Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Reloads the same file and overwrites the value attribute of the three keys, then saves it.
    ''' Keys not already present are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim AssemblyLocation As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim ConfigFile As System.IO.FileInfo
        ConfigFile = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(AssemblyLocation) & "\ElriVo.xml")

        Dim XL As New Xml.XmlDocument

        XL.Load(ConfigFile.FullName)

        Dim Nodo As Xml.XmlNode

        For Each Nodo In XL("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventario" Then
                    ' Stores "1" for maximized and "0" otherwise, the same encoding
                    ' Configuraciones reads.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = CStr(1)
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = CStr(0)
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        XL.Save(ConfigFile.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by texto; Esc (27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs)

            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 27 Then Me.Close()


    End Sub
    ''' <summary>
    ''' Resets the inputs and sets both dates to today. Campo_clave_tablas goes back to 0 so a stale
    ''' lookup result cannot pass the check after Buscar_Tabla in TextBox1_KeyPress.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        Label18.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()
        FlatCheckBox1.Checked = True
        RadioButton2.Checked = True
        RadioButton5.Checked = True
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
            Campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Called once from _Load. Calling it again would attach Salir a second time.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Sucursal" & "*"
        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        GroupBox1.Text = "Orden"
        RadioButton1.Text = "Código"
        RadioButton2.Text = "Descripción"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
            Limpiar()
            texto()
            Configuraciones()
        TextBox1.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before DiferenciaInventario, which passes the condiciones it built
    ''' to the report query.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            DiferenciaInventario()
        End If
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are zeroed and then swallowed through e.Handled.
    ''' Because that filter runs first, '*' (42) opens the lookup only if StringCadena contains '*'.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                If KeyAscii = 13 Then
                    Fecha1.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                ' Results come back through the shared Campo_* variables. A key of 0 leaves the
                ' box and label untouched.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
    End Sub

    ''' <summary>
    ''' Enter moves on to Fecha2; '*' shows the control's own Mensaje text.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If
            If KeyAscii = 42 Then
                Mensaje(Fecha1.Mensaje, Nothing)
            End If

    End Sub

    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
            If KeyAscii = 42 Then
                Mensaje(Fecha2.Mensaje, Nothing)
            End If
    End Sub
    ''' <summary>
    ''' Down cycles TextBox1 → Fecha1 → Fecha2 → TextBox1, and Up goes the reverse way. The three
    ''' KeyDown handlers must stay consistent to keep the loop.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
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
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
            ' descripcion_rango receives the box, Label18 and the SUCURSAL column names; whatever
            ' string it returns is passed to Mensaje.
            Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
            Mensaje(Fecha2.Mensaje, Nothing)
            ' An emptied end date falls back to today, so the range closes at the current date.
            If Fecha2.FechaCadena = "" Then
                Fecha2.Text = Now.ToShortDateString
            End If
    End Sub

    ''' <summary>
    ''' A branch is required; whitespace alone fails because of the Trim. The date order is checked
    ''' only when both dates are present, and equal dates pass. For example, a start of the 10th and
    ''' an end of the 9th fails and returns focus to Fecha2.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Debe eliegir una sucursal...", Nothing)
            TextBox1.Focus()
            Return False
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The branch text has single quotes doubled before it is quoted. For example, 3 gives AND
    ''' S.NUMSUCURSAL = '3'. The date clause depends on which dates are filled: both gives an
    ''' inclusive BETWEEN, only the start gives &gt;=, only the end gives &lt;=, and neither adds
    ''' nothing.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If Me.TextBox1.Text.Length = 0 Then

        Else
            condiciones = condiciones & "AND S.NUMSUCURSAL = '" & TextBox1.Text.Replace("'", "''") & "'"
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND A.FECHAAJUSTE BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  A.FECHAAJUSTE  >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND A.FECHAAJUSTE  <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If
    End Sub
    ''' <summary>
    ''' Maps the options to 0/1 flags. NroPagina is 1 when the title goes on every page. Orden is 0
    ''' for Código (RadioButton1) and 1 otherwise. CostoProm is 0 when RadioButton5 is checked. Each
    ''' call creates a new viewer and report, so every click opens another maximized window.
    ''' </summary>
    Public Sub DiferenciaInventario()
        Dim NroPagina As Byte
        Dim Orden As Byte
        Dim CostoProm As Byte
        If FlatCheckBox1.Checked = True Then
            NroPagina = 1
        Else
            NroPagina = 0
        End If
    If RadioButton1.Checked = True Then
    Orden = 0
    Else
    Orden = 1
    End If
        If RadioButton5.Checked = True Then
            CostoProm = 0
        Else
            CostoProm = 1
        End If
    Ver = New VerInformes
    reporte = New infRangoAjusteInventario
    ' The branch description from Label18 and the raw date strings go to the query along with
    ' condiciones, and the returned data becomes the report's source before the viewer shows it.
    reporte.SetDataSource(informe.infRangoAjusteInventario(Label18.Text, Me.Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, NroPagina, Orden, CostoProm))
    Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
    Ver.WindowState = FormWindowState.Maximized
    Ver.Show()

    End Sub

End Class
End Namespace
