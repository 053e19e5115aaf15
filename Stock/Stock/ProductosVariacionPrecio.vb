' Form that collects a product code range and a date range, then opens a report on product price
' variation in a separate maximized viewer. On load it sets captions and tooltips and resets the
' inputs to default dates. It then reads the window state and gradient colours from ElriVo.xml
' beside the executable, and on closing it writes the same keys back to that file. The two colour
' pickers drive a diagonal gradient background that is repainted whenever a colour changes or the
' form is resized. Enter, Up and Down move focus through the four inputs in a fixed order, and '*'
' opens a product search or shows a date field's message.
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports LaMarvin.Windows
Namespace Stock
Partial Public Class ProductosVariacionPrecio
  Private tipo As Integer
  Private condicion As String
  Private orden As String

#Region " Codigo generado por el Diseñador de Windows Forms "

#End Region
  ''' <summary>
  ''' Repaints so the gradient uses the new colours at once, and keeps both colour names in Color1
  ''' and Color2, which _Closing writes back to the configuration file.
  ''' </summary>
  Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
    Refresh()
    Color1 = TopLeftColor.Color.Name.ToString
    Color2 = BottomRightColor.Color.Name.ToString
  End Sub
  ''' <summary>
  ''' These hold the colour names saved on close; in the shown code only ColorChanged and
  ''' Configuraciones fill them.
  ''' </summary>
  Dim Color1, Color2 As String
#Region "Fondo"


  ''' <summary>
  ''' Fills the whole client area with a gradient running from TopLeftColor at the top-left corner
  ''' to BottomRightColor at the bottom-right, in place of a solid background. Any drawing error is
  ''' swallowed, and the brush is disposed in Finally whether or not painting succeeded.
  ''' </summary>
  Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    Dim LGB As Brush
    Try
      LGB = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
      e.Graphics.FillRectangle(LGB, ClientRectangle)
    Catch
    Finally
      If LGB IsNot Nothing Then
        LGB.Dispose()
      End If
    End Try
  End Sub

  ''' <summary>
  ''' The gradient is sized from ClientRectangle, so a resize forces a full repaint that stretches
  ''' it to the new size.
  ''' </summary>
  Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Refresh()
  End Sub
#End Region
  'Configuraciones
  Private Sub Configuraciones()

    ' Reads ElriVo.xml from the folder of the running assembly; XmlDocument.Load throws if the
    ' file is missing, and the loop expects configuration/Usuario to exist.
    Dim MyAssembly As Reflection.Assembly
    MyAssembly = Reflection.Assembly.GetExecutingAssembly
    Dim lvcAssemblyLocation As String
    lvcAssemblyLocation = MyAssembly.Location

    Dim strSoloPath As String
    strSoloPath = lvcAssemblyLocation
    ' Only the directory part is kept, and the file name is appended to it on the next line.
    strSoloPath = Path.GetDirectoryName(lvcAssemblyLocation)

    Dim f As New System.IO.FileInfo(strSoloPath & "\ElriVo.xml")

    'Crear un objeto Microsoft XML Document  
    Dim xmlDoc As New XmlDocument

    'Cargar  el archivo en el objeto de Documento XML 
    xmlDoc.Load(f.FullName)
    Dim xmlNode As XmlNode
    ' Only "add" children of configuration/Usuario are read. The key equal to the form name holds
    ' the window state, where "1" means maximized and any other value means normal. The keys with
    ' the Color1 and Color2 suffixes hold colour names, or ARGB hex values for custom colours.
    For Each xmlNode In xmlDoc("configuration")("Usuario")
      If xmlNode.Name = "add" Then

        '-------------------------------------------------------------------------------------
        If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
          If xmlNode.Attributes.GetNamedItem("value").Value = "1" Then
            Me.WindowState = FormWindowState.Maximized
          Else
            Me.WindowState = FormWindowState.Normal
          End If
        End If

        If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
          ' AColor turns the stored text into a Color, and Color1 is refreshed from that colour so
          ' the value saved on close matches what is shown.
          Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
          Color1 = Me.TopLeftColor.Color.Name.ToString
        End If

        If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
          Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
          Color2 = Me.BottomRightColor.Color.Name.ToString
        End If
      End If

    Next

  End Sub

  ''' <summary>
  ''' Reloads ElriVo.xml, rewrites only the entries whose keys already exist for this form, and
  ''' saves the whole document. A key missing from the file is not added, so that setting is simply
  ''' not stored.
  ''' </summary>
  Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
    Dim MyAssembly As Reflection.Assembly
    MyAssembly = Reflection.Assembly.GetExecutingAssembly
    Dim lvcAssemblyLocation As String
    lvcAssemblyLocation = MyAssembly.Location

    Dim strSoloPath As String
    strSoloPath = lvcAssemblyLocation
    strSoloPath = Path.GetDirectoryName(lvcAssemblyLocation)

    Dim f As New System.IO.FileInfo(strSoloPath & "\ElriVo.xml")

    'Crear un objeto Microsoft XML Document  
    Dim xmlDoc As New XmlDocument

    'Cargar  el archivo en el objeto de Documento XML 
    xmlDoc.Load(f.FullName)
    Dim xmlNode As XmlNode
    For Each xmlNode In xmlDoc("configuration")("Usuario")
      If xmlNode.Name = "add" Then
        If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
          ' Stored as "1" or "0", the two values Configuraciones tells apart; a minimized window
          ' is saved as "0" and reopens in the normal state.
          If Me.WindowState = FormWindowState.Maximized Then
            xmlNode.Attributes.GetNamedItem("value").Value = "1"
          Else
            xmlNode.Attributes.GetNamedItem("value").Value = "0"
          End If
        End If

        If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
          xmlNode.Attributes.GetNamedItem("value").Value = Color1
        End If


        If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
          xmlNode.Attributes.GetNamedItem("value").Value = Color2
        End If
      End If
    Next
    xmlDoc.Save(f.FullName)
  End Sub
  ''' <summary>
  ''' Closes the form on Escape (character 27). It is attached by AddHandler in Texto rather than by
  ''' a Handles clause.
  ''' </summary>
  Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
    If KeyAscii = 27 Then Me.Close()
  End Sub
  Private Sub Limpiar()
    TextBox1.Text = ""
    TextBox2.Text = ""
    Label6.Text = ""
    Label10.Text = ""
    Fecha1.ResetText()
    Fecha2.ResetText()
    ' Builds the first day of the current month as "01/month/year" and lets CDate parse it with
    ' the current culture, so in March a day-first culture yields the 1st of March.
    Fecha1.Text = CDate("01/" & Now.Month.ToString & "/" & Now.Year).ToShortDateString
    Fecha2.Text = Now.ToShortDateString
    TextBox1.Focus()
  End Sub
  Private Sub Texto()
    cmdMostrar.Text = "&Mostrar"
    cmdLimpiar.Text = "Li&mpiar"
    Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
    Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
    AddHandler Me.KeyPress, AddressOf Salir
  End Sub
  ''' <summary>
  ''' Configuraciones runs last, so the saved window state and colours override whatever the
  ''' designer and the earlier steps set.
  ''' </summary>
  Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Texto()
    Limpiar()
    AsignarEventos(Me)
    Configuraciones()
  End Sub

  Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
    If Validaciones() Then
      infProductosCostoCambiado()
    End If
  End Sub

  Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
    Limpiar()
  End Sub


#Region "Eventos TextBox"

  ''' <summary>
  ''' Characters absent from StringCadena are cancelled first, so Enter moves focus and '*' (42)
  ''' opens the product search only if StringCadena contains them. If the search leaves
  ''' Campo_clave_tablas nonzero, Campo_clave_tablas goes into Tag, Campo_numero_tablas into Text
  ''' and Campo_descripcion_tablas into Label6; otherwise the box is left as it was.
  ''' </summary>
  Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
    Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
    If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
      KeyAscii = 0
    Else
      If KeyAscii = 13 Then
        TextBox2.Focus()
      End If
    End If
    If KeyAscii = 42 Then
      Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
      If Campo_clave_tablas <> 0 Then
        TextBox1.Tag = Campo_clave_tablas
        TextBox1.Text = Campo_numero_tablas
        Label6.Text = Campo_descripcion_tablas
      End If
      KeyAscii = 0
    End If
    If KeyAscii = 0 Then
      e.Handled = True
    End If

  End Sub
  ''' <summary>
  ''' Same filtering and search as TextBox1, but Enter moves to Fecha1 and the result fills TextBox2
  ''' and Label10.
  ''' </summary>
  Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
    Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
    If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
      KeyAscii = 0
    Else
      If KeyAscii = 13 Then
        Fecha1.Focus()
      End If
    End If
    If KeyAscii = 42 Then
      Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
      If Campo_clave_tablas <> 0 Then
        TextBox2.Tag = Campo_clave_tablas
        TextBox2.Text = Campo_numero_tablas
        Label10.Text = Campo_descripcion_tablas
      End If
      KeyAscii = 0
    End If
    If KeyAscii = 0 Then
      e.Handled = True
    End If
  End Sub
  ''' <summary>
  ''' Enter moves on to Fecha2, and '*' shows the control's own Mensaje text.
  ''' </summary>
  Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
    Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
    If KeyAscii = 13 Then
      Fecha2.Focus()
    End If
    If KeyAscii = 42 Then
      Mensaje(Fecha1.Mensaje)
    End If
  End Sub
  ''' <summary>
  ''' Up and Down walk the cycle TextBox1, TextBox2, Fecha1, Fecha2 and back, so Up from TextBox1
  ''' wraps to Fecha2. Setting Handled keeps the box from also processing the arrow.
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
  ''' <summary>
  ''' When focus leaves the box, descripcion_rango gets the box, its label, the CODIGOBARRA and
  ''' DESPRODUCTO columns of PRODUCTOS and EmpCodigo, and its returned text is passed to Mensaje.
  ''' </summary>
  Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
    Mensaje(funcion.descripcion_rango(TextBox1, Label6, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
  End Sub
  Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
    Mensaje(funcion.descripcion_rango(TextBox2, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
  End Sub
  Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
    Mensaje(Fecha1.Mensaje)

  End Sub
  ''' <summary>
  ''' Checks the code range, then that both dates are present, then that Fecha2 is not earlier than
  ''' Fecha1, with equal dates passing. It stops at the first failure and focuses the offending
  ''' control. Codes are checked only when both are filled in, and they are compared as strings, so
  ''' "9" counts as larger than "10".
  ''' </summary>
  Function Validaciones() As Boolean
    If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
      If (TextBox2.Text < TextBox1.Text) Then
        Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique....")
        TextBox2.Focus()
        Return False
      End If
    End If
    If Fecha1.FechaCadena = "" Then
      Mensaje("Ingrese Fecha")
      Fecha1.Focus()
      Return False
    End If
    If Fecha2.FechaCadena = "" Then
      Mensaje("Ingrese Fecha")
      Fecha2.Focus()
      Return False
    End If
    If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
      If Date.Compare(Fecha2.FechaDate, Fecha1.FechaDate) < 0 Then
        Mensaje("La fecha debe ser mayor")
        Fecha2.Focus()
        Return False
      End If
    End If

    Return True
  End Function

#End Region
  ''' <summary>
  ''' Each call builds a new viewer and report. The two date strings and the raw code texts, which
  ''' may be empty, go straight to infProductosVariacionPrecio, and the result becomes the report's
  ''' data source. The viewer is then shown maximized without the group tree.
  ''' </summary>
  Private Sub infProductosCostoCambiado()
    Ver = New VerInformes
    reporte = New Reportes.infProductosCostoCambiado
    reporte.setDatasource(informe.infProductosVariacionPrecio(Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox1.Text, TextBox2.Text))
    Ver.MyCrystalReportViewer1.DisplayGroupTree = False
    Ver.MyCrystalReportViewer1.ReportSource = reporte
    Ver.WindowState = FormWindowState.Maximized
    Ver.Show()
  End Sub

  ''' <summary>
  ''' Closes the arrow cycle: Up returns to Fecha1 and Down wraps to TextBox1.
  ''' </summary>
  Private Sub Fecha2_KeyDown1(sender As Object, e As KeyEventArgs) Handles Fecha2.KeyDown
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
  ''' Enter jumps to cmdMostrar, so a second Enter there presses the button and runs the report.
  ''' </summary>
  Private Sub Fecha2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha2.KeyPress
    Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
    If KeyAscii = 13 Then
      cmdMostrar.Focus()
    End If
    If KeyAscii = 42 Then
      Mensaje(Fecha2.Mensaje)
    End If
  End Sub

  ''' <summary>
  ''' Shows Fecha2's Mensaje text whenever it loses focus, as Fecha1_Validated does for Fecha1.
  ''' </summary>
  Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
    Mensaje(Fecha2.Mensaje)
  End Sub
End Class
End Namespace
