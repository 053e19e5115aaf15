' Lets the user choose a range of sellers by number and a date range, then opens a commission
' report in a maximized viewer window. Clicking Mostrar first rebuilds the SQL filter fragments
' from the seller boxes. The checked radio button then picks the summary or the detail report, and
' both pass the seller tags, dates, labels and filters to the report data source. Window state and
' the two gradient colors are read from ElriVo.xml on Load and written back on Closing, with
' Color1 and Color2 carrying the chosen colors from ColorChanged to Closing. Key handlers move
' focus through the four inputs in a fixed order, and an asterisk in a seller box opens a lookup
' that fills that box.
Imports WinPopup.WinPopup
Imports TxtMoneda.TextMoneda
Imports Reportes.FmReportes
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class ComisionPorVendedor
	Inherits System.Windows.Forms.Form

	Dim SentInformes As New SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Filter fragments built by ArmarCondicion and handed to both report methods; the two always
    ''' hold the same text and are reset on every click of Mostrar.
    ''' </summary>
    Private condiciones As String = ""
    Private condicionVendedor As String = ""
	Private recalcostopromedio As Boolean
	Private decimales As Integer
	''' <summary>
	''' Passed to both report calls as the decimals argument; no code in this class assigns it, so
	''' it keeps its default of 0.
	''' </summary>
	Private canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Color names written to the XML on Closing; they stay Nothing until a color picker raises
    ''' ColorChanged.
    ''' </summary>
    Private Color1 As String
	Private Color2 As String
    Private mostrar As Boolean = True
#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

#End Region

    ''' <summary>
    ''' Refresh repaints the gradient with the new color, and the color names are kept so Closing
    ''' can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
        TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two picker colors.
    ''' LinearGradientBrush throws when the rectangle has zero width or height, as when the form is
    ''' minimized; the empty Catch then skips painting, and Finally disposes the brush whenever it
    ''' was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As  _
        System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush = Nothing
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A gradient depends on the client size, so the whole form is repainted after each resize.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Only "add" entries under
    ''' configuration/Usuario are read. The key equal to the form Name gives the window state ("1"
    ''' means maximized, anything else means normal). The keys Name &amp; "Color1" and Name &amp;
    ''' "Color2" give the gradient colors.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MyAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim AppPath As String = MyAssembly.Location
        Dim FolderName As String = AppPath
        ' The XML file is looked for beside the assembly file, not in the current directory.
        FolderName = Path.GetDirectoryName(AppPath)
        Dim fi As New System.IO.FileInfo(FolderName + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        ' A missing or malformed file makes Load throw, and nothing in this method catches it.
        doc.Load(fi.FullName)
        Dim eo As XmlNode
        ' The XmlNode indexers return the first child element with each name; all children of
        ' Usuario are scanned, so every "add" entry is compared with all three keys.
        For Each eo In doc("configuration")("Usuario")
            If eo.Name = "add" Then
                If eo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If eo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If eo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(eo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If eo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(eo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the same keys back into ElriVo.xml and saves the whole file. Only entries that
    ''' already exist are updated; a missing key is never added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MyAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim AppPath As String = MyAssembly.Location
        Dim FolderName As String = AppPath
        FolderName = Path.GetDirectoryName(AppPath)
        Dim fi As New System.IO.FileInfo(FolderName & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(fi.FullName)
        Dim eo As XmlNode
        For Each eo In doc("configuration")("Usuario")
            If eo.Name = "add" Then
                If eo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than maximized, minimized included, is stored as "0",
                    ' matching how Configuraciones reads it.
                    If Me.WindowState = FormWindowState.Maximized Then
                        eo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        eo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If eo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    eo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If eo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    eo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved back over the same file, so entries for other forms are kept
        ' as loaded.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Has no Handles clause; it runs only where it is attached to a KeyPress event, and closes the
    ''' form on Esc (27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		Dim nKeyAscii As Short = Asc(e.KeyChar)
		If nKeyAscii = 27 Then
			Me.Close()
		End If
	End Sub

	Private Sub HabilitarBotones()
		cmdMostrar.Enabled = True
		cmdLimpiar.Enabled = True
	End Sub

	Private Sub DeshabilitarBotones()
		cmdMostrar.Enabled = False
		cmdLimpiar.Enabled = False
	End Sub

	''' <summary>
	''' Only the texts are cleared; the Tags set by a seller lookup are left as they are and still
	''' reach the report calls.
	''' </summary>
	Private Sub Limpiar()
		TextBox2.Text = ""
		TextBox3.Text = ""
		Fecha1.Text = ""
		Fecha2.Text = ""
	End Sub

	Private Sub Texto()
		Label1.Text = "Desde Vendedor"
		Label3.Text = "Hasta Vendedor"

		'agrega los textos
		Label2.Text = ""
		Label4.Text = ""
		Label7.Text = "Desde Fecha"
		Label10.Text = "Hasta Fecha"
		cmdMostrar.Text = "&Mostrar"
		Tool1.SetToolTip(cmdMostrar, "Visualizar Informe")
		cmdLimpiar.Text = "&Limpiar"
		Tool1.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

	End Sub

	''' <summary>
	''' Configuraciones runs after the texts and handlers are set, so the saved window state and
	''' colors are applied before the form is first shown.
	''' </summary>
	Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Limpiar()
		AsignarEventos(Me)
		Texto()

        Configuraciones()

        TextBox2.Focus()
    End Sub

	''' <summary>
	''' An empty box is accepted. Otherwise CDate parses the text with the current culture, and
	''' assigning the Date back rewrites the box in that culture's short date format. The order
	''' check runs only when Fecha2 is filled; equal dates pass. A parse failure shows a message and
	''' returns focus.
	''' </summary>
	Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
		If Fecha1.Text.Length = 0 Then
			Exit Sub
		Else
			Try
				Fecha1.Text = CDate(Fecha1.Text)
				If Fecha2.Text.Trim.Length <> 0 Then
					If CDate(Fecha2.Text) < CDate(Fecha1.Text) Then
						Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
						Fecha1.Focus()
					End If
				End If
			Catch ex As Exception
				Mensaje("Por favor ingrese una fecha válida")
				Fecha1.Focus()
			Finally
			End Try
		End If
	End Sub

	''' <summary>
	''' Mirrors Fecha1_Validated: normalizes the text through CDate and checks the order only when
	''' Fecha1 is filled.
	''' </summary>
	Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        If Fecha2.Text.Length <> 0 Then
            Try
                Fecha2.Text = CDate(Fecha2.Text)

                If Fecha1.Text.Trim.Length <> 0 Then
                    If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        Fecha2.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                Fecha2.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clearing the box also clears its description label. Otherwise the three helper results are
    ''' passed to Mensaje in order: description into Label4, code lookup, then the range check using
    ''' both boxes.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
		If TextBox3.Text.Length = 0 Then
			Label4.Text = ""
		Else
			Mensaje(funcion.descripcion_rango(TextBox3, Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
			Mensaje(funcion.codigo_rango(TextBox3, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
			Mensaje(funcion.validacion_rango_informe(TextBox2, TextBox3))
		End If
	End Sub
	Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length = 0 Then
            Label2.Text = ""
        Else
            Mensaje(funcion.descripcion_rango(TextBox2, Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(funcion.codigo_rango(TextBox2, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(funcion.validacion_rango_informe(TextBox2, TextBox3))
        End If
    End Sub

	''' <summary>
	''' Enter (13) moves to TextBox3. Asterisk (42) opens the seller lookup; when the returned key
	''' is non-zero, the Tag gets the key, the Text the seller number and Label2 the description.
	''' Setting KeyAscii to 0 marks the event handled, so the asterisk itself is never typed; Enter
	''' is not suppressed.
	''' </summary>
	Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Select Case KeyAscii
			Case 13
				TextBox3.Focus()
			Case 42
				Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "")
				If CDbl(Campo_clave_tablas) <> 0 Then
					TextBox2.Tag = Campo_clave_tablas
					TextBox2.Text = Campo_numero_tablas
					Label2.Text = Campo_descripcion_tablas
				End If
                KeyAscii = 0
        End Select
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub
	''' <summary>
	''' Same as TextBox2_KeyPress for the upper bound; Enter moves on to Fecha1.
	''' </summary>
	Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Select Case KeyAscii
			Case 13
				Fecha1.Focus()
			Case 42
				Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "")
				If CDbl(Campo_clave_tablas) <> 0 Then
					TextBox3.Tag = Campo_clave_tablas
					TextBox3.Text = Campo_numero_tablas
					Label4.Text = Campo_descripcion_tablas
				End If
                KeyAscii = 0
        End Select
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Only slash, digits, Backspace, Enter, space and asterisk get through; any other key is
	''' swallowed.
	''' </summary>
	Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
		Dim tecla As Short
		Dim Legales As Object
		tecla = Asc(e.KeyChar)
		Legales = "/0123456789" & Chr(Keys.Back) & Chr(13) & " *"
		If InStr(Legales, Chr(tecla)) = 0 Then
			tecla = 0
		Else
			' A slash is added when a digit is typed and the text already has 2 or 5 characters.
			' Typing 1, 2, 0 gives "12", then "12/" is appended before the 0 lands, giving "12/0".
			' AppendText moves the caret to the end, so this assumes typing at the end.
			If tecla >= 48 And tecla <= 57 And (Fecha1.Text.Length = 2 Or Fecha1.Text.Length = 5) Then
				Fecha1.AppendText("/")
			End If
			If tecla = 13 Then Fecha2.Focus()
			' Asterisk fills today's date and is then swallowed.
			If tecla = 42 Then Fecha1.Text = funFecha() : tecla = 0
        End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
		Dim tecla As Short
		Dim Legales As Object
		tecla = Asc(e.KeyChar)
		' Unlike Fecha1, space and asterisk are not in this list, so they are swallowed here.
		Legales = "/0123456789" & Chr(Keys.Back) & Chr(13)
		If InStr(Legales, Chr(tecla)) = 0 Then
			tecla = 0
		Else
			If tecla >= 48 And tecla <= 57 And (Fecha2.Text.Length = 2 Or Fecha2.Text.Length = 5) Then
				Fecha2.AppendText("/")
			End If
			' Enter from the last input moves focus to the Mostrar button.
			If tecla = 13 Then cmdMostrar.Focus()
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' The Down arrow cycles TextBox2, TextBox3, Fecha1, Fecha2 and back to TextBox2; Up walks the
	''' same order backwards but stops at TextBox2.
	''' </summary>
	Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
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
				TextBox2.Focus()
				e.Handled = True
			Case Keys.Down
				Fecha1.Focus()
				e.Handled = True

		End Select

	End Sub

	Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox3.Focus()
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
				TextBox2.Focus()
				e.Handled = True
		End Select
	End Sub

	''' <summary>
	''' Builds day/month/year with explicit slashes, whatever the culture's date separator, to match
	''' the mask that the key handlers build.
	''' </summary>
	Private Function funFecha() As String
		Dim Texto As String
		Texto = Format(Now, "dd")
		Texto = Texto & "/" & Format(Now, "MM")
		Texto = Texto & "/" & Format(Now, "yyyy")
		funFecha = Texto
	End Function

	''' <summary>
	''' The filters are rebuilt before each report so they match the current text; when neither
	''' radio button is checked, nothing is shown.
	''' </summary>
	Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        If RadioButton1.Checked = True Then
            InformeComisionCobrosResumen()
        ElseIf RadioButton2.Checked = True Then
            InformeComisionDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Builds the same fragment into both fields from the trimmed seller numbers. Both filled gives
    ''' a closed range, one filled gives an open bound, and both empty leaves the strings empty so
    ''' no seller filter applies. With 5 and 12 the result is " AND VN.NUMVENDEDOR &gt;= '5' AND
    ''' VN.NUMVENDEDOR &lt;= '12' ". Single quotes are doubled so a quote in the text stays inside
    ''' the SQL literal, and each fragment begins with AND.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionVendedor = ""
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            condiciones = " AND VN.NUMVENDEDOR >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' " & _
                        "AND VN.NUMVENDEDOR <= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            condicionVendedor = " AND VN.NUMVENDEDOR >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' " & _
                        "AND VN.NUMVENDEDOR <= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length = 0 Then
            condiciones = " AND VN.NUMVENDEDOR >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            condicionVendedor = " AND VN.NUMVENDEDOR >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length <> 0 Then
            condiciones = " AND VN.NUMVENDEDOR <= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            condicionVendedor = " AND VN.NUMVENDEDOR <= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If

    End Sub
    ''' <summary>
    ''' Builds the schema path and binds the summary report to the data returned for the current
    ''' filters, then shows it in a new maximized viewer.
    ''' </summary>
    Public Sub InformeComisionCobrosResumen()

        Dim apppath As String
        Dim sist As New Funcion.Sistema
        Dim sentDataInf As New SentInformes.Informes
        Dim vpreview As New VerInformes
        apppath = sist.AppPath(False)
        Try
            ' When the application path ends in "bin", the last four characters (the separator and
            ' "bin") are cut to reach the parent folder, so "...\App\bin" becomes "...\App". A
            ' path shorter than three characters makes Substring throw; the Try has no Catch, so
            ' the exception propagates.
            Dim apppath2 As String = apppath.Substring(apppath.Length - 3, 3)
            If apppath2 = "bin" Then apppath = apppath.Substring(0, apppath.Length - 4)
        Finally
        End Try

        apppath = apppath & "\DsBalance.xsd"
        Dim vinf As New VerInformes
        Dim inf As New infComisionVporcentajeCobros
        vinf.MyCrystalReportViewer1.DisplayGroupTree = vinf.MyCrystalReportViewer1.DisplayGroupTree
        ' Seller bounds go as both the lookup Tags and the filter strings; a Tag is Nothing when
        ' no lookup filled that box.
        inf.SetDataSource(sentDataInf.InfComisionVendedorPorcentajeCobros2(apppath, EmpCodigo, EmpDescripcion, TextBox2.Tag, TextBox3.Tag, _
                                                                         Fecha1.Text, Fecha2.Text, Label2.Text, Label4.Text, canDecimales, condiciones, condicionVendedor))
        vinf.MyCrystalReportViewer1.ReportSource = inf
        vinf.WindowState = FormWindowState.Maximized
        vinf.Show()
    End Sub
    ''' <summary>
    ''' Same flow as InformeComisionCobrosResumen, but it binds the detail report and also passes
    ''' tipo.
    ''' </summary>
    Public Sub InformeComisionDetalle()

        Dim apppath As String
        Dim sist As New Funcion.Sistema
        Dim sentDataInf As New SentInformes.Informes
        Dim vpreview As New VerInformes
        apppath = sist.AppPath(False)
        Try
            Dim apppath2 As String = apppath.Substring(apppath.Length - 3, 3)
            If apppath2 = "bin" Then apppath = apppath.Substring(0, apppath.Length - 4)
        Finally
        End Try
        ' Only the detail data call receives tipo; it is always passed as 2.
        Dim tipo As Integer = 0
        tipo = 2
        apppath = apppath & "\DsBalance.xsd"
        Dim vinf As New VerInformes
        Dim inf As New InfComisionDetalleCobranzas
        vinf.MyCrystalReportViewer1.DisplayGroupTree = vinf.MyCrystalReportViewer1.DisplayGroupTree
        inf.SetDataSource(sentDataInf.InfComisionDetalle(apppath, EmpCodigo, EmpDescripcion, TextBox2.Tag, TextBox3.Tag, _
                                                        Fecha1.Text, Fecha2.Text, Label2.Text, Label4.Text, canDecimales, tipo, condiciones, condicionVendedor))
        vinf.MyCrystalReportViewer1.ReportSource = inf
        vinf.WindowState = FormWindowState.Maximized
        vinf.Show()
    End Sub

End Class
End Namespace
