' Form that sets up the generation of promotions. The user enters a validity range and a range of
' renewable promotions to copy, and can also give a range of promotions to deactivate. The
' Generate button checks these dates, asks the database whether this validity range was already
' generated, and then passes everything to SentPromocion.GeneracionPromociones. Two buttons open
' report previews of the promotions that would be renewed or deactivated, and the end-date fields
' show a count of them when they are left. Enter and the arrow keys move focus through the six
' date fields in a fixed order, and the gradient background colours are loaded from ElriVo.xml on
' Load and saved back to it on Closing.
Imports System.IO
Imports System.Xml


Namespace Stock
Partial Public Class GeneracionPromociones

    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Does the actual generation in GenerarPromociones; its Boolean result decides which message
    ''' is shown and whether the Generate button is disabled.
    ''' </summary>
    Private SentPromocion As New SentPromocion.Sentpromocion

    Private codSucursal As Long

    Private dtDetalle As DataTable
    Private dtCobranza As DataTable

    'Cambiamos el color del fondo
    Private color1 As String
    ''' <summary>
    ''' color1 and color2 stay Nothing until a picker raises ColorChanged; _Closing writes whatever
    ''' they hold into the value attributes in ElriVo.xml.
    ''' </summary>
    Private color2 As String

    Dim sucursal As Long
    Dim moneda As Long

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Shared by both colour pickers. It stores Color.Name so that _Closing can save a string that
    ''' Configuraciones later turns back into a colour with Color.FromName, for example "Red" saved
    ''' and read back as Color.Red. Refresh repaints with the new colours because OnPaintBackground
    ''' reads the pickers directly.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString()
        color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient, running from the top-left picker's
    ''' colour to the bottom-right picker's colour. The empty Catch swallows any drawing error, so
    ''' the form is then left unpainted rather than failing. Finally disposes the brush whether or
    ''' not painting succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush
        Try
            brush = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is built from ClientRectangle, so the form has to repaint on resize; otherwise
    ''' the old gradient would be stretched or left partly drawn.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Order matters here. Limpiar clears the fields and disables the deactivation dates before
    ''' Configuraciones applies the saved colours, and focus goes to the first date field last.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        Me.fecha_inicio_vigencia.Focus()
    End Sub
    Private Sub Texto()
        ' Hooks Salir to the form's own KeyPress, so Escape closes the form when the form receives
        ' the key.
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
    End Sub

    ''' <summary>
    ''' Resets every date field and both count labels. It also disables the deactivation dates, to
    ''' match the unchecked cb_desactivar.
    ''' </summary>
    Private Sub Limpiar()
        Me.fecha_inicio_vigencia.Text = ""
        Me.fecha_fin_vigencia.Text = ""
        Me.fecha_inicio_inactivar.Text = ""
        Me.fecha_fin_inactivar.Text = ""

        Me.fecha_inicio_renovar.Text = ""
        Me.fecha_fin_renovar.Text = ""

        Me.lbl_info1.Text = ""
        Me.lbl_info2.Text = ""

        Me.cb_desactivar.Checked = False


        Me.fecha_inicio_inactivar.Enabled = False
        Me.fecha_fin_inactivar.Enabled = False
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executable and takes the colours from add keys named after this
    ''' form plus "Color1" or "Color2". A missing file or a missing section makes Load or the loop
    ''' throw. Setting XmlResolver to Nothing stops external DTDs and entities from being fetched.
    ''' </summary>
    Sub Configuraciones()

        Dim asm As System.Reflection.Assembly
        Dim archivo As System.IO.FileInfo
        Dim xmlDoc As System.Xml.XmlDocument
        Dim ruta As String
        Dim Directorio As String
        Dim nodo As System.Xml.XmlNode

        asm = System.Reflection.Assembly.GetExecutingAssembly
        ruta = asm.Location
        Directorio = ruta

        Directorio = System.IO.Path.GetDirectoryName(ruta)

        archivo = New System.IO.FileInfo(Directorio & "\ElriVo.xml")

        xmlDoc = New System.Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(archivo.FullName)

        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones but writes instead of reads: it finds the same add keys (form name
    ''' plus Color1 or Color2), sets their value attributes from color1 and color2, and saves the
    ''' file in place. Only keys that already exist are updated; none are created. A missing file or
    ''' section throws while the form is closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly
        Dim archivo As System.IO.FileInfo
        Dim xmlDoc As System.Xml.XmlDocument
        Dim ruta As String
        Dim Directorio As String
        Dim nodo As System.Xml.XmlNode

        asm = System.Reflection.Assembly.GetExecutingAssembly
        ruta = asm.Location
        Directorio = ruta

        Directorio = System.IO.Path.GetDirectoryName(ruta)

        archivo = New System.IO.FileInfo(Directorio & "\ElriVo.xml")

        xmlDoc = New System.Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(archivo.FullName)

        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If

        Next
        xmlDoc.Save(archivo.FullName)

    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Key code 27 is Escape; any other key is ignored here.
        Dim Key As Short = CShort(Asc(e.KeyChar))
        If Key = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless deactivation is checked. Each date field must have both display text and
    ''' a non-empty FechaCadena before the preview opens.
    ''' </summary>
    Private Sub btnInactivar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInactivar.Click
        If cb_desactivar.Checked Then
            If fecha_inicio_inactivar.Text = "" Or fecha_fin_inactivar.Text = "" Or fecha_inicio_inactivar.FechaCadena = "" Or fecha_fin_inactivar.FechaCadena = "" Then
                MsgBox("Debe poner una fecha de inicio y una fecha de fin", MsgBoxStyle.OkOnly, "Promociones a Inactivar")
            Else
                MostrarPromocionesDesactivar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same two-level check as the deactivation preview, but it is not gated by any checkbox.
    ''' </summary>
    Private Sub btnRenovar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenovar.Click
        If fecha_inicio_renovar.Text = "" Or fecha_fin_renovar.Text = "" Or fecha_inicio_renovar.FechaCadena = "" Or fecha_fin_renovar.FechaCadena = "" Then
            MsgBox("Debe poner una fecha de inicio y una fecha de fin", MsgBoxStyle.OkOnly, "Promociones a Renovar")
        Else
            MostrarPromocionesRenovar()
        End If
    End Sub

    ''' <summary>
    ''' Checks fields in on-screen order and stops at the first failure: it shows the message
    ''' through Mensaje on WinPopup1, moves focus to the offending field and returns False. The
    ''' deactivation dates are required only while cb_desactivar is checked. The last check goes to
    ''' the database and returns False when Validar_Tabla reports 1 for active promotions with this
    ''' exact validity start and end, which blocks generating the same range twice.
    ''' </summary>
    Private Function Validaciones() As Boolean

        Dim msg As String

        If fecha_inicio_vigencia.FechaCadena = "" Then
            msg = "Debe Ingresar una fecha de inicio de vigencia"
            Mensaje(msg, WinPopup1)
            Me.fecha_inicio_vigencia.Focus()
            Return False
        End If

        If Me.fecha_fin_vigencia.FechaCadena = "" Then
            msg = "Debe Ingresar una fecha de fin de vigencia"
            Mensaje(msg, WinPopup1)
            Me.fecha_fin_vigencia.Focus()
            Return False
        End If

        If Me.fecha_inicio_renovar.FechaCadena = "" Then
            msg = "Debe Ingresar una fecha de inicio de la Promocion"
            Mensaje(msg, WinPopup1)
            Me.fecha_inicio_renovar.Focus()
            Return False
        End If

        If Me.fecha_fin_renovar.FechaCadena = "" Then
            msg = "Debe Ingresar una fecha de fin de la Promocion"
            Mensaje(msg, WinPopup1)
            Me.fecha_fin_renovar.Focus()
            Return False
        End If

        If Me.cb_desactivar.Checked Then
            If Me.fecha_inicio_inactivar.FechaCadena = "" Then
                msg = "Debe Ingresar una fecha de inicio de las promociones a desactivar"
                Mensaje(msg, WinPopup1)
                Me.fecha_inicio_inactivar.Focus()
                Return False
            End If
            If Me.fecha_fin_inactivar.FechaCadena = "" Then
                msg = "Debe Ingresar una fecha de fin de de las promociones a desactivar"
                Mensaje(msg, WinPopup1)
                Me.fecha_fin_inactivar.Focus()
                Return False
            End If
        End If

        'Condiciones para saber si ya se crearon las promociones para un rango de fecha

        If funcion.Validar_Tabla("ISNULL(GENERADO,0)", "Promocion", "ESTADO=0 AND FECHA_INICIO='" & fecha_inicio_vigencia.FechaCadena & "' and FECHA_FIN", Me.fecha_fin_vigencia.FechaCadena, CStr(EmpCodigo)) = 1 Then
            msg = "Ya se generaron anteriormente las promociones para este rango de mes "
            Mensaje(msg, WinPopup1)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' All six dates are passed as FechaCadena strings, even when deactivation is unchecked; in
    ''' that case the two deactivation dates are the empty strings Limpiar left. After success,
    ''' cmdGenerar stays disabled for the life of this form.
    ''' </summary>
    Private Sub GenerarPromociones()
        If SentPromocion.GeneracionPromociones(fecha_inicio_vigencia.FechaCadena, fecha_fin_vigencia.FechaCadena, fecha_inicio_renovar.FechaCadena, fecha_fin_renovar.FechaCadena, _
        cb_desactivar.Checked, fecha_inicio_inactivar.FechaCadena, fecha_fin_inactivar.FechaCadena, generado, CStr(UsuCodigo), CStr(EmpCodigo)) = True Then
            MsgBox("Las promociones se generaron con exito")
            cmdGenerar.Enabled = False
        Else
            MsgBox("Hubo un inconveniente en el proceso de Generacion de Promociones")
        End If

    End Sub

    ''' <summary>
    ''' Each call creates a new viewer and report, so several previews can be open at once. The
    ''' filter keeps renewable, active promotions of the current company whose start and end fall
    ''' inside the renew range, with end-points included. The date text is quoted through
    ''' LiteralSql, and the same dates are also passed separately as FechaCadena.
    ''' </summary>
    Private Sub MostrarPromocionesRenovar()
        ver = New VerInformes
        reporte = New Reportes.infRangoPromociones()

        ' filtrando por rango de fechas

        Dim filtro As String
        ' The filter begins with AND, so it is appended to an existing WHERE clause on alias P.
        filtro = "AND P.RENOVABLE = 1 AND P.ESTADO = 0 " & vbCrLf & _
                "AND P.CODEMPRESA = " & CStr(Principal.EmpCodigo) & vbCrLf & _
                "AND P.FECHA_INICIO >= '" & LiteralSql(Me.fecha_inicio_renovar.Text) & "' " & vbCrLf & _
                "AND P.FECHA_FIN <= '" & LiteralSql(Me.fecha_fin_renovar.Text) & "' "

        reporte.SetDataSource(informe.infRangoPromocionesRenovar(fecha_inicio_renovar.FechaCadena, fecha_fin_renovar.FechaCadena, filtro))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()

    End Sub

    ''' <summary>
    ''' Works like the renew preview, but the filter keeps only active promotions (ESTADO = 0) that
    ''' fall inside the deactivation range, with no renewable or company condition in the filter
    ''' string itself.
    ''' </summary>
    Private Sub MostrarPromocionesDesactivar()
        ver = New VerInformes
        reporte = New Reportes.infRangoPromociones()

        ' filtrando por rango de fechas

        Dim filtro As String
        filtro = "AND P.ESTADO = 0 " & vbCrLf & _
                "AND P.FECHA_INICIO >= '" & LiteralSql(Me.fecha_inicio_inactivar.Text) & "' " & vbCrLf & _
                "AND P.FECHA_FIN <= '" & LiteralSql(Me.fecha_fin_inactivar.Text) & "' "

        reporte.SetDataSource(informe.infRangoPromocionesInactivar(fecha_inicio_inactivar.FechaCadena, fecha_fin_inactivar.FechaCadena, filtro))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    ''' <summary>
    ''' Key filter used by every date field. A character not found in StringCadena is set to 0 and
    ''' marked Handled, so it never reaches the field. Enter, when it is allowed, moves to the next
    ''' field: start validity, end validity, start deactivation, end deactivation, start renew, end
    ''' renew, then Generate.
    ''' </summary>
    Private Sub fecha_inicio_vigencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fecha_inicio_vigencia.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.fecha_fin_vigencia.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha_fin_vigencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fecha_fin_vigencia.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.fecha_inicio_inactivar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha_inicio_inactivar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fecha_inicio_inactivar.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.fecha_fin_inactivar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha_fin_inactivar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fecha_fin_inactivar.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.fecha_inicio_renovar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha_inicio_renovar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fecha_inicio_renovar.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.fecha_fin_renovar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha_fin_renovar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fecha_fin_renovar.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdGenerar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys cycle through the same fields as Enter. Up from the first field wraps to the
    ''' end renew date, and Down from the end renew date wraps back here.
    ''' </summary>
    Private Sub fecha_inicio_vigencia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fecha_inicio_vigencia.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.fecha_fin_renovar.Focus()
                e.Handled = True
            Case Keys.Down
                Me.fecha_fin_vigencia.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub fecha_fin_vigencia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fecha_fin_vigencia.TextChanged

    End Sub

    Private Sub fecha_fin_vigencia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fecha_fin_vigencia.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.fecha_inicio_vigencia.Focus()
                e.Handled = True
            Case Keys.Down
                ' When deactivation is off, its fields are disabled, so Down skips straight to the
                ' renew start.
                If Me.fecha_inicio_inactivar.Enabled Then
                    Me.fecha_inicio_inactivar.Focus()
                Else
                    Me.fecha_inicio_renovar.Focus()
                End If

                e.Handled = True
        End Select
    End Sub

    Private Sub fecha_inicio_inactivar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fecha_inicio_inactivar.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.fecha_fin_vigencia.Focus()
                e.Handled = True
            Case Keys.Down
                Me.fecha_fin_inactivar.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub fecha_fin_inactivar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fecha_fin_inactivar.TextChanged

    End Sub

    Private Sub fecha_fin_inactivar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fecha_fin_inactivar.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.fecha_inicio_inactivar.Focus()
                e.Handled = True
            Case Keys.Down
                Me.fecha_inicio_renovar.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub fecha_inicio_renovar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fecha_inicio_renovar.TextChanged

    End Sub

    Private Sub fecha_inicio_renovar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fecha_inicio_renovar.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Matching skip going upward: with deactivation off, Up returns to the end
                ' validity date.
                If Me.fecha_fin_inactivar.Enabled Then
                    Me.fecha_fin_inactivar.Focus()
                Else
                    Me.fecha_fin_vigencia.Focus()
                End If
                e.Handled = True
            Case Keys.Down
                Me.fecha_fin_renovar.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub fecha_fin_renovar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fecha_fin_renovar.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.fecha_inicio_renovar.Focus()
                e.Handled = True
            Case Keys.Down
                Me.fecha_inicio_vigencia.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the end renew date. Once both renew dates are set, it counts the
    ''' active, renewable promotions of the company in that range and shows the result in lbl_info1.
    ''' The value argument begins with 1' and ends with --. This closes the quoted RENOVABLE value,
    ''' adds the company and date conditions, and comments out whatever the helper's statement has
    ''' after the value.
    ''' </summary>
    Private Sub fecha_fin_renovar_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles fecha_fin_renovar.Validated
        Dim lcount As String = ""
        If Me.fecha_inicio_renovar.FechaCadena <> "" And Me.fecha_fin_renovar.FechaCadena <> "" Then
            lcount = funcion.Descripcion_Tabla("COUNT(*)", "PROMOCION", "RENOVABLE", "1' AND ESTADO = 0 " & _
                                                "AND CODEMPRESA = " & CStr(EmpCodigo) & _
                                                " AND FECHA_INICIO >= '" & LiteralSql(Me.fecha_inicio_renovar.Text) & "' AND FECHA_FIN <= '" & LiteralSql(Me.fecha_fin_renovar.Text) & "' --", CStr(EmpCodigo))
            Me.lbl_info1.Text = "Se generarán " + lcount + " promociones."
        End If

    End Sub

    ''' <summary>
    ''' Checking enables the deactivation dates and moves focus to them; unchecking disables them.
    ''' Both dates are cleared either way, so after a toggle the user must enter the dates again.
    ''' </summary>
    Private Sub cb_desactivar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_desactivar.CheckedChanged
        If cb_desactivar.Checked Then
            Me.fecha_inicio_inactivar.Enabled = True
            Me.fecha_fin_inactivar.Enabled = True
            Me.fecha_inicio_inactivar.Focus()
        Else
            Me.fecha_inicio_inactivar.Enabled = False
            Me.fecha_fin_inactivar.Enabled = False
        End If
        Me.fecha_inicio_inactivar.Text = ""
        Me.fecha_fin_inactivar.Text = ""
    End Sub

    ''' <summary>
    ''' Uses the same quote-and-comment shape as the renew count, counting active promotions of the
    ''' company in the deactivation range into lbl_info2. This handler tests Text rather than
    ''' FechaCadena before querying.
    ''' </summary>
    Private Sub fecha_fin_inactivar_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles fecha_fin_inactivar.Validated
        Dim lcount As String = ""
        If Me.fecha_inicio_inactivar.Text <> "" And Me.fecha_fin_inactivar.Text <> "" Then
            lcount = funcion.Descripcion_Tabla("COUNT(*)", "PROMOCION", "ESTADO", "0' AND CODEMPRESA = " & CStr(EmpCodigo) & _
                                                " AND FECHA_INICIO >= '" & LiteralSql(Me.fecha_inicio_inactivar.Text) & "' AND FECHA_FIN <= '" & LiteralSql(Me.fecha_fin_inactivar.Text) & "' --", CStr(EmpCodigo))
            Me.lbl_info2.Text = "Se inactivarán " + lcount + " promociones."

        End If
    End Sub

    ''' <summary>
    ''' Generation only runs when every check in Validaciones passes, including the database check
    ''' for a range that was already generated.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        If Validaciones() Then
            GenerarPromociones()
        End If
    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal: O'Neil becomes
    ''' O''Neil. Nothing gives an empty string instead of throwing.
    ''' </summary>
    Private Function LiteralSql(ByVal valor As String) As String
        If valor Is Nothing Then
            Return ""
        End If
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>How many promotions the last run renewed.</summary>
    Private generado As Integer

End Class
End Namespace
