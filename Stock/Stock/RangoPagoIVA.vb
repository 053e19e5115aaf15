' Collects an optional branch range and date range, checks them and opens the report in a separate
' maximized viewer window. On load the form clears its inputs and wires shared handlers. It then
' reads ElriVo.xml, which sits next to the executable, to restore the window state and the two
' gradient colors; on closing it writes those settings back into the same "add" entries under
' configuration/Usuario. Both gradient colors are painted in OnPaintBackground and kept as names
' in Color1 and Color2 so the closing handler can save them. Key handlers move focus from the
' branch boxes to the dates and then the Show button, and '*' opens a lookup.
Namespace Stock
Partial Public Class RangoPagoIVA
    Dim i As Integer
    ''' <summary>
    ''' condicion is rebuilt from scratch by ArmarCondicion on every Show click.
    ''' </summary>
    Dim condicion, orden As String
    Dim tipo, canDecimales As Integer
    ''' <summary>
    ''' Hold the color names that _Closing writes to the file; only ColorChanged assigns them, so
    ''' _Closing saves whatever they hold at that moment.
    ''' </summary>
    Dim Color1, Color2 As String

    'Control de color de fondo Inicio 
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged

        ' Repaints so the gradient uses the new color at once, then stores Color.Name, which
        ' Configuraciones turns back into a color with Color.FromName.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient over the whole client area,
    ''' from TopLeftColor at the top-left corner to BottomRightColor at the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Declared outside the Try so Finally can dispose it; it stays Nothing if the brush
        ' constructor throws, for example on a zero-size client rectangle while minimized, and the
        ' empty Catch then leaves the background unpainted.
        Dim brush As Brush

        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If

        End Try

    End Sub
    'Control de color de fondo Fin

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient depends on ClientRectangle, so the whole form is repainted on resize;
        ' otherwise only the newly exposed area would be redrawn.
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()

        ' The settings file is looked up in the folder of the running assembly, not the current
        ' directory; Load throws if it is missing.
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim RutaTrabajo As String = System.IO.Path.GetDirectoryName(Ruta)
        Dim Archivo As New System.IO.FileInfo(RutaTrabajo & "\ElriVo.xml")
        Dim Docxml As New System.Xml.XmlDocument

        ''Seteamos el nombre del archivo XML 
        Docxml.Load(Archivo.FullName)

        'Creamos una variable XmlNode. 
        Dim xmlEle As System.Xml.XmlNode


        'Cargarmos la appSetting  
        For Each xmlEle In Docxml("configuration")("Usuario")
            ' If the Usuario element is absent, the indexer yields Nothing and the loop throws; an
            ' "add" entry without a key attribute also throws here.
            If xmlEle.Name = "add" Then
                ' For a form named X, the keys X, XColor1 and XColor2 hold the window state and
                ' the two gradient colors; only "1" means maximized, and any other value gives a
                ' normal window.
                If xmlEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    'Si el valor del atributo es 1, el formulario debe iniciar maximizado

                    If xmlEle.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If xmlEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(xmlEle.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If xmlEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(xmlEle.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Loads a fresh copy of the file and only overwrites the values of entries that already exist;
    ''' missing keys are never added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Graba el estado del formulario para el usuario
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim RutaTrabajo As String = System.IO.Path.GetDirectoryName(Ruta)
        Dim Archivo As New System.IO.FileInfo(RutaTrabajo & "\ElriVo.xml")
        Dim Docxml As New System.Xml.XmlDocument

        ''Seteamos el nombre del archivo XML 
        Docxml.Load(Archivo.FullName)

        'Creamos una variable XmlNode. 
        Dim xmlEle As System.Xml.XmlNode
        'Cargarmos la appSetting  
        For Each xmlEle In Docxml("configuration")("Usuario")
            If xmlEle.Name = "add" Then
                If xmlEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    'Modificamos el atributo value. 
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Maximized is saved as "1", while both normal and minimized are saved as
                        ' "0", so a minimized form reopens normal.
                        xmlEle.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlEle.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If xmlEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xmlEle.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xmlEle.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The file is saved even when no key matched, which rewrites it unchanged.
        Docxml.Save(Archivo.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when Esc (27) is pressed; it has no Handles clause, so it runs only where it
    ''' is attached by other code.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves FechaDesde empty and sets FechaHasta to today, so by default the date filter is
    ''' open-ended up to today.
    ''' </summary>
    Private Sub Limpiar()
        txtDesdeSucursal.Text = ""
        txtHastaSucursal.Text = ""
        lblDesdeSucursal.Text = ""
        lblHastaSucursal.Text = ""
        FechaDesde.ResetText()
        FechaHasta.ResetText()
        FechaHasta.Text = Now.ToShortDateString
        ' Resets the shared lookup result so a selection left from an earlier search is not
        ' reused.
        Campo_clave_tablas = 0
        txtDesdeSucursal.Focus()

    End Sub
    ''' <summary>
    ''' Limpiar runs before Configuraciones, so the window state and colors are restored after the
    ''' inputs are cleared.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Nothing is built or shown unless both ranges pass Validaciones.
        If Validaciones() Then
            ArmarCondicion()
            infRangoProductoPorSucursal()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeSucursal.KeyPress
        'intercepta la pulsación de cada tecla.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters missing from StringCadena are dropped by zeroing KeyAscii, which sets Handled
        ' below; Enter and '*' reach the later checks only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtHastaSucursal.Focus()

            If KeyAscii = 42 Then
                ' Buscar_Tabla leaves its selection in Campo_clave_tablas, Campo_numero_tablas and
                ' Campo_descripcion_tablas; "0" means nothing was picked, and then the box stays
                ' as it was.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    ' Tag keeps the record key that is sent to the report, while Text shows the
                    ' branch number.
                    txtDesdeSucursal.Tag = Campo_clave_tablas
                    txtDesdeSucursal.Text = Campo_numero_tablas
                    lblDesdeSucursal.Text = Campo_descripcion_tablas
                End If
                ' Swallows the '*' so it is not typed into the box.
                KeyAscii = CShort(0)
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True       ' anula la entrada del caracter.
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaSucursal.KeyPress
        'intercepta la pulsación de cada tecla.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter here moves on to the date range, mirroring the From box handler.
            If KeyAscii = 13 Then FechaDesde.Focus()

            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    txtHastaSucursal.Tag = Campo_clave_tablas
                    txtHastaSucursal.Text = Campo_numero_tablas
                    lblHastaSucursal.Text = Campo_descripcion_tablas
                End If
                KeyAscii = CShort(0)
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True       ' anula la entrada del caracter.
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FechaDesde.KeyPress
        'intercepta la pulsación de cada tecla.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then FechaHasta.Focus()

        ' '*' only shows the date control's message and is not swallowed.
        If KeyAscii = 42 Then Mensaje(FechaDesde.Mensaje)
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FechaHasta.KeyPress
        'intercepta la pulsación de cada tecla.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()

        If KeyAscii = 42 Then Mensaje(FechaHasta.Mensaje)
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' The first field has nothing above it, so Up is just consumed.
                e.Handled = True
            Case Keys.Down
                txtHastaSucursal.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeSucursal.Focus()
                e.Handled = True
            Case Keys.Down
                FechaDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FechaDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up and Down walk the same order as Enter: From branch, To branch, From date, To
                ' date, Show button.
                txtHastaSucursal.Focus()
                e.Handled = True
            Case Keys.Down
                FechaHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FechaHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                FechaDesde.Focus()
                e.Handled = True
            Case Keys.Down
                cmdMostrar.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeSucursal.Validated
        ' descripcion_rango fills the label for the typed branch number, and its result is shown
        ' through Mensaje.
        Mensaje(funcion.descripcion_rango(txtDesdeSucursal, lblDesdeSucursal, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaSucursal.Validated
        Mensaje(funcion.descripcion_rango(txtHastaSucursal, lblHastaSucursal, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FechaDesde.Validated
        Mensaje(FechaDesde.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FechaHasta.Validated
        Mensaje(FechaHasta.Mensaje)
    End Sub

    Public Function Validaciones() As Boolean

        ' Compares numerically with Val, so "9" to "10" passes; the check applies only when both
        ' boxes are filled.
        If txtDesdeSucursal.Text.Length <> 0 And txtHastaSucursal.Text.Length <> 0 Then
            If Val(txtHastaSucursal.Text) < Val(txtDesdeSucursal.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                txtHastaSucursal.Focus()
                Return False
            End If
        End If

        If FechaDesde.FechaCadena <> "" And FechaHasta.FechaCadena <> "" Then
            ' Dates are compared only when both are set, and an equal From and To is accepted.
            If FechaHasta.FechaDate < FechaDesde.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                FechaHasta.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub ArmarCondicion()
        condicion = ""
        'SUCURSAL 
        If txtDesdeSucursal.Text.Length <> 0 And txtHastaSucursal.Text.Length <> 0 Then
            ' Each clause starts with "AND" so the whole text can follow an existing WHERE; when
            ' only one side is filled, the range is open on the other side.
            condicion &= "AND S.NUMSUCURSAL >= '" & txtDesdeSucursal.Text & "' AND S.NUMSUCURSAL <= '" & txtHastaSucursal.Text & "' "
        End If
        If txtDesdeSucursal.Text.Length <> 0 And txtHastaSucursal.Text.Length = 0 Then
            condicion &= "AND S.NUMSUCURSAL >= '" & txtDesdeSucursal.Text & "'"
        End If
        If txtDesdeSucursal.Text.Length = 0 And txtHastaSucursal.Text.Length <> 0 Then
            condicion &= "AND S.NUMSUCURSAL <= '" & txtHastaSucursal.Text & "' "
        End If

        'FECHA 
        If Not FechaDesde.FechaCadena = "" And Not FechaHasta.FechaCadena = "" Then
            ' Widens the dates to whole days, from 00:00:00 on the first day to 23:59:59 on the
            ' last, so that day's rows are included.
            condicion &= "AND V.FECHADEVOLUCION  >= CAST('" & FechaDesde.FechaCadena & " 00:00:00 ' AS DATETIME) AND V.FECHADEVOLUCION <= CAST('" & FechaHasta.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Not FechaDesde.FechaCadena = "" And FechaHasta.FechaCadena = "" Then
            condicion &= "AND V.FECHADEVOLUCION >= CAST('" & FechaDesde.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If FechaDesde.FechaCadena = "" And Not FechaHasta.FechaCadena = "" Then
            condicion &= "AND V.FECHADEVOLUCION <= CAST('" & FechaHasta.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

    End Sub

    Private Sub infRangoProductoPorSucursal()
        Dim nomund As String = ""
        Ver = New VerInformes
        Reporte = New Reportes.infRangoPagoIVA()
        ' The data source receives the lookup keys kept in the Tags and the raw text of both date
        ' controls.
        Reporte.SetDataSource(informe.infRangoPAgoIVA(txtDesdeSucursal.Tag, txtHastaSucursal.Tag, FechaDesde.Text, FechaHasta.Text))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Reporte
        ' A new viewer is created on each call and shown non-modally, so several reports can be
        ' open at once.
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' F9 opens a product search with extra columns; like Salir, it has no Handles clause and
        ' runs only where it is attached.
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1, "")
        End If

    End Sub

End Class
End Namespace
