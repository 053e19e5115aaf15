' Collects optional ranges of branch numbers, product codes and promotion dates, plus a state
' choice. It checks that no "to" bound is below its "from", turns the filled fields into an SQL
' condition fragment and passes it to a Crystal report shown in a separate viewer window. A
' Mostrar click runs Validaciones, then ArmarCondicion, then infRangoPromociones in that order,
' and condicion is the state shared by the last two. Keyboard handlers move focus through the
' fields and open lookup dialogs on '*'. Window state and background gradient colours are read
' from ElriVo.xml on load and written back when the form closes.
Imports WinPopup.WinPopup
Imports LaMarvin.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class RangoPromociones
    Private SentSucursal As New SentSucursal.Sucursal
    Private Sentpromocion As New SentPromocion.Sentpromocion

    Private dtZona As DataTable
    Private DtZona2 As DataTable
    Private newRow1 As DataRow
    Private i As Integer
    Private zona1, zona2 As String
    Private desZona1, desZona2 As String
    ''' <summary>
    ''' Passed as the last argument of the report query; no code in this class assigns it, so it
    ''' stays 0.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' condicion is rebuilt from scratch by ArmarCondicion on each Mostrar click and read by
    ''' infRangoPromociones.
    ''' </summary>
    Private condicion, orden As String
    ''' <summary>
    ''' Colour names captured in ColorChanged; _Closing writes them into this form's Color1 and
    ''' Color2 entries in ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs when either colour picker changes. It repaints so OnPaintBackground picks up the new
    ''' gradient, then records both colour names for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Perform a new paint
        ' of the background
        ' with the new colors
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient, from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right, instead of the default flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Fill the back of the form with
        ' the gradient brush
        Dim myBrush As System.Drawing.Brush = Nothing

        ' Any failure leaves the background unpainted rather than raising out of the paint cycle,
        ' for example a zero-sized client rectangle while minimized, which LinearGradientBrush
        ' rejects. Finally still disposes the brush.
        Try
            ' When this statement executes,
            ' you get a gradient of
            ' colors in the back of the form
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
             BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
            ' Do nothing on error
        Finally
            ' Dispose of the brush
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so every resize repaints the form to rebuild
    ''' it for the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. XmlDocument.Load throws if the file is
    ''' missing. Entries under configuration/Usuario are matched by key: the form name ("1" means
    ''' maximized, anything else normal), and the form name plus Color1 or Color2 for the gradient
    ''' colour names.
    ''' </summary>
    Private Sub Configuraciones()

        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim aa As System.IO.FileInfo
        Dim ee As New System.Xml.XmlDocument
        Dim eee As System.Xml.XmlNode
        Dim LocAssembly As String
        Dim FullPath As String
        LocAssembly = a.Location
        FullPath = LocAssembly
        FullPath = System.IO.Path.GetDirectoryName(LocAssembly)
        aa = New System.IO.FileInfo(FullPath & "\ElriVo.xml")
        ee.Load(aa.FullName)
        ' configuration/Usuario must exist, otherwise the indexer chain yields Nothing and the
        ' loop cannot run.
        For Each eee In ee("configuration")("Usuario")
            ' Only add elements count. Each one needs both key and value attributes, because
            ' GetNamedItem returns Nothing for an absent one.
            If eee.Name = "add" Then
                If eee.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If eee.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The keys are derived from the form name: for Me.Name = "F" they are F, FColor1
                ' and FColor2, so one entry matches at most one of the three tests.
                If eee.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(eee.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If eee.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(eee.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones that runs as the form closes. It rewrites the values of the
    ''' existing entries for this form and saves the whole document back to the same path. Entries
    ''' that are not already in the file are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim aa As System.IO.FileInfo
        Dim ee As New System.Xml.XmlDocument
        Dim eee As System.Xml.XmlNode
        Dim LocAssembly As String
        Dim FullPath As String
        LocAssembly = a.Location
        FullPath = LocAssembly
        FullPath = System.IO.Path.GetDirectoryName(LocAssembly)
        aa = New System.IO.FileInfo(FullPath & "\ElriVo.xml")
        ee.Load(aa.FullName)
        For Each eee In ee("configuration")("Usuario")
            If eee.Name = "add" Then
                If eee.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized, including Minimized, is stored as "0", which
                    ' Configuraciones restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        eee.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        eee.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If eee.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Stores the name captured by ColorChanged, which Color.FromName reads back on
                    ' the next load.
                    eee.Attributes.GetNamedItem("value").Value = Color1
                End If
                If eee.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    eee.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file, so entries belonging to other forms are written back
        ' unchanged.
        ee.Save(aa.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape and closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its start state. It empties the four range boxes and their description
    ''' labels, resets both dates and puts focus on the first field. It also selects
    ''' FlatRadioButton4, which ArmarCondicion turns into P.ESTADO = 0.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        Label6.Text = ""
        TextBox2.Text = ""
        Label10.Text = ""
        TextBox3.Text = ""
        Label7.Text = ""
        TextBox4.Text = ""
        Label8.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox1.Focus()
        FlatRadioButton4.Checked = True
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips in code and hooks Escape handling; called once from _Load before
    ''' Limpiar.
    ''' </summary>
    Private Sub Texto()
        '-------------------------------------------------
        Label1.Text = "Desde Sucursal"
        Label14.Text = "Hasta Sucursal"
        Label3.Text = "Desde Producto"
        Label2.Text = "Hasta Producto"
        Label5.Text = "Desde Fecha"
        Label23.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        '-----------------------------------------------------
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' AddHandler attaches a new handler on every call, so Texto must run only once per form
        ' instance or Salir would fire more than once per key.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: captions and blank fields come first, then AsignarEventos, and
    ''' Configuraciones runs last so the saved window state and colours override the designer
    ''' defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Validaciones must pass before the condition is rebuilt, so a reversed range never reaches
    ''' the report. ArmarCondicion must run before infRangoPromociones because the report reads
    ''' condicion.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoPromociones()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Characters absent from StringCadena are discarded by setting KeyAscii to 0 and marking the
    ''' event handled. Enter (13) moves to TextBox2. An asterisk (42) opens the branch lookup; a
    ''' non-zero Campo_clave_tablas afterwards means a row was chosen, and its key, number and
    ''' description fill Tag, Text and Label6.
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
        ' This test runs after the filter, so it only fires when '*' is itself in StringCadena;
        ' otherwise KeyAscii is already 0.
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "CODIGO", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas


            End If
            ' Zeroing here keeps the '*' itself out of the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same scheme as TextBox1_KeyPress for the upper branch bound. Enter moves to TextBox3, and
    ''' the lookup is called without the extra display columns, filling TextBox2 and Label10.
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
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas


            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2 and '*' shows the date control's Mensaje text. Neither key is marked
    ''' handled, so the control still receives it.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Last field in the Enter chain: Enter moves focus to cmdMostrar.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Product lookup that matches on CODIGOBARRA and also lists the original code and the entry
    ''' date as dd/mm/yyyy (SQL Server style 103). The '*' test is nested in the Else, so it only
    ''' runs for allowed characters, with the same outcome as in the branch boxes.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same as TextBox3_KeyPress for the upper product bound. Enter moves on to Fecha1, completing
    ''' the Enter chain TextBox1, TextBox2, TextBox3, TextBox4, Fecha1, Fecha2, cmdMostrar.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows cycle focus through TextBox1, TextBox2, Fecha1 and Fecha2, wrapping at
    ''' both ends; the product boxes are not part of this cycle.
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
    ''' On leaving each range box, descripcion_rango is called with the box, its description label,
    ''' the lookup column, the table, the description column and EmpCodigo. Whatever string it
    ''' returns goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Leaving a date control shows that control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Returns False at the first reversed range, after showing a message and moving focus; a range
    ''' with an empty bound skips its check. Branch and product bounds compare Text as strings, not
    ''' numbers: with TextBox1 = "9" and TextBox2 = "10", "10" sorts before "9", so the range is
    ''' rejected. Dates are compared through FechaDate.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                ' For a reversed product range, focus goes to the lower bound, TextBox3, unlike
                ' the branch case.
                TextBox3.Focus()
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
    ''' Builds condicion from scratch, and every fragment starts with AND. Single quotes in typed
    ''' text are doubled before being embedded in an SQL literal. Each range has three cases: both
    ''' bounds, only from, or only to. Example: TextBox1 = "3", TextBox2 = "7", no dates and
    ''' FlatRadioButton4 checked give "AND S.NUMSUCURSAL &gt;= '3' AND  S.NUMSUCURSAL &lt;= '7' AND
    ''' P.ESTADO = 0".
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion += "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text, "'", "''") & "' AND  S.NUMSUCURSAL <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion += "AND  S.NUMSUCURSAL >= '" & Replace(TextBox1.Text, "'", "''") & "'"

        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion += "AND  S.NUMSUCURSAL <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion += "AND PP.NUMPRODUCTO >= '" & Replace(TextBox3.Text, "'", "''") & "' AND PP.NUMPRODUCTO <= '" & Replace(TextBox4.Text, "'", "''") & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion += "AND  PP.NUMPRODUCTO >= '" & Replace(TextBox3.Text, "'", "''") & "'"

        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion += "AND  PP.NUMPRODUCTO <= '" & Replace(TextBox4.Text, "'", "''") & "' "
        End If
        ' The date window keeps promotions that start on or after midnight of Fecha1 and end by
        ' 23:59:59 of Fecha2, so a promotion crossing either edge is excluded. FechaCadena is
        ' embedded as the control formats it, without quote doubling.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion += "AND P.FECHA_INICIO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND P.FECHA_FIN <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion += "AND P.FECHA_INICIO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion += "AND P.FECHA_FIN <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        ' FlatRadioButton4 selects ESTADO 0 and FlatRadioButton5 selects ESTADO 1; with neither
        ' checked, no state filter is added.
        If FlatRadioButton4.Checked = True Then
            condicion += "AND P.ESTADO = 0"
        ElseIf FlatRadioButton5.Checked Then
            condicion += "AND P.ESTADO = 1"
        End If
    End Sub

    ''' <summary>
    ''' Creates a fresh viewer and report on each call, so several report windows can be open at
    ''' once. The query receives the four description labels, both date strings, 0, condicion and
    ''' tipo, and its result becomes the report's data source. The viewer opens maximized and
    ''' modeless, without the group tree.
    ''' </summary>
    Private Sub infRangoPromociones()
        Ver = New VerInformes
        reporte = New Reportes.infRangoPromociones
        reporte.SetDataSource(informe.infRangoPromociones(CStr(Label6.Text), CStr(Label10.Text), CStr(Label7.Text), CStr(Label8.Text), CStr(Fecha1.FechaCadena), CStr(Fecha2.FechaCadena), 0, condicion, tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

End Class
End Namespace
