' A Windows Forms filter screen for the movements summary report: the user picks a branch range, a
' date range, a currency and its exchange rate, then opens the report in a maximised viewer. Show
' validates the fields, builds the SQL filter text into condiciones, and passes it with the raw
' field values to informe.InfResumenMovimientos. On Load the form wires shared events, clears the
' fields, loads the default currency and rate, then restores the window state and the two gradient
' colours from ElriVo.xml; _Closing writes them back. Keyboard handlers filter keys, move focus on
' Enter and the arrow keys, and open a lookup on '*'.
Namespace Stock
Partial Public Class ResumenMovimientos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colour names from the two pickers, set only in ColorChanged and written to ElriVo.xml by
    ''' _Closing.
    ''' </summary>
    Private Color1, Color2 As String
    ''' <summary>
    ''' SQL filter fragment rebuilt by ArmarCondicion on every Show and passed to the report query;
    ''' it starts empty.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Decimal count passed to the report, set by DecimalMoneda: 0 when the chosen currency's
    ''' DECIMALES column is "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Refresh is needed because the gradient background uses both picker colours, so any change
    ''' must repaint the whole client area.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name is stored, a known name or the ARGB hex of a custom colour, because
        ' Configuraciones reads it back through AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Drawing.Brush
        Try

            ' Fills the client area with a diagonal gradient from the top-left picker colour to
            ' the bottom-right one. A zero-width or zero-height client area, such as when the form
            ' is minimised, makes the brush constructor throw, and the empty Catch then skips
            ' painting.
            lgBrush = _
               New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                  Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
                  Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch ex As Exception

        Finally
            If lgBrush IsNot Nothing Then lgBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans the whole client area, so a resize must repaint it all; otherwise only
    ''' the newly exposed strip would be drawn with the new proportions.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, the "add"
    ''' entry keyed by the form Name gives the window state ("1" is maximised). The keys Name &amp;
    ''' "Color1" and Name &amp; "Color2" give the picker colours by name. A missing file makes Load
    ''' throw.
    ''' </summary>
    Private Sub Configuraciones()
        Dim objHT As System.Reflection.Assembly
        Dim fiArchivo As System.IO.FileInfo
        Dim xnEncontrado As System.Xml.XmlNode

        objHT = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sIDForm As String = objHT.Location
        Dim strDire As String = sIDForm

        strDire = System.IO.Path.GetDirectoryName(sIDForm)
        fiArchivo = New System.IO.FileInfo(strDire & "\ElriVo.xml")

        Dim xmlDocumento As New System.Xml.XmlDocument
        ' With no resolver the document does not fetch external DTDs or entities while loading.
        xmlDocumento.XmlResolver = Nothing
        'obtener el puntero al archivo
        xmlDocumento.Load(fiArchivo.FullName)

        'buscar la etiqueta setup
        For Each xnEncontrado In xmlDocumento("configuration")("Usuario")
            If xnEncontrado.Name = "add" Then
                ' Keys are compared to the form's Name, so renaming the form in the designer
                ' detaches it from its stored entries.
                If xnEncontrado.Attributes.GetNamedItem("key").Value = MyClass.Name.ToString Then
                    If xnEncontrado.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xnEncontrado.Attributes.GetNamedItem("key").Value = MyClass.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xnEncontrado.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xnEncontrado.Attributes.GetNamedItem("key").Value = MyClass.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xnEncontrado.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the same entries that Configuraciones reads and then saves the file. It only
    ''' updates "add" entries that already exist; keys missing from the file are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'objeto que contiene toda la informacion del proyecto en ejecucion
        Dim objHT As System.Reflection.Assembly
        Dim fiArchivo As System.IO.FileInfo

        'obtener la ruta de ejecucion del proyecto
        objHT = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sIDForm As String = objHT.Location
        Dim strDire As String = sIDForm

        strDire = System.IO.Path.GetDirectoryName(sIDForm)
        fiArchivo = New System.IO.FileInfo(strDire & "\ElriVo.xml")

        Dim xmlDocumento As New System.Xml.XmlDocument
        xmlDocumento.XmlResolver = Nothing
        'obtener el puntero al archivo
        xmlDocumento.Load(fiArchivo.FullName)

        Dim xnEncontrado As System.Xml.XmlNode
        'buscar la etiqueta setup
        For Each xnEncontrado In xmlDocumento("configuration")("Usuario")
            If xnEncontrado.Name = "add" Then
                If xnEncontrado.Attributes.GetNamedItem("key").Value = MyClass.Name.ToString Then
                    ' Only Maximized saves "1"; both Normal and Minimized save "0", so a minimised
                    ' form reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xnEncontrado.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xnEncontrado.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xnEncontrado.Attributes.GetNamedItem("key").Value = MyClass.Name.ToString & "Color1" Then
                    xnEncontrado.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xnEncontrado.Attributes.GetNamedItem("key").Value = MyClass.Name.ToString & "Color2" Then
                    xnEncontrado.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        'Guarda los datos en el disco duro
        xmlDocumento.Save(fiArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Esc (27) closes the form, which runs _Closing and
    ''' saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim bytMiKeyAscii As Short = Asc(e.KeyChar)
        If bytMiKeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every criterion and reloads the default currency. Fecha2 is set to today before
    ''' MonedaPredeterminada runs, because the rate lookup in MonedaCotizacion uses Fecha2's date.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label18.Text = ""
        Label30.Text = ""
        Fecha2.ResetText()
        Fecha2.Text = Now.ToShortDateString
        ' Zero is what the lookup handlers treat as no record chosen, so clearing it stops an old
        ' lookup result from being copied into a field.
        MdBuscador.Campo_clave_tablas = 0
        MonedaPredeterminada()
        ' Focus ends on the end date, the first field a user usually edits.
        Fecha2.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips; the asterisks in the captions mark fields with a '*' lookup or
    ''' required input.
    ''' </summary>
    Public Sub Texto()

        Label1.Text = "Desde Sucursal*"
        Label6.Text = "Hasta Sucursal*"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda*"
        Label39.Text = "Cotización"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters: Limpiar loads the default currency and rate, Texto sets captions and attaches
    ''' the Esc handler, and Configuraciones then applies the saved window state and colours.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Principal.AsignarEventos(Me)

        Limpiar()
        Texto()
        Configuraciones()

    End Sub

    ''' <summary>
    ''' The key is swallowed when it is not in StringCadena. Enter (13) moves to the end branch. '*'
    ''' (42) opens the branch lookup, but only if StringCadena contains '*', because the filter runs
    ''' first.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim bytMiKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(bytMiKeyAscii)) = 0 Then
            bytMiKeyAscii = 0
        Else
            If bytMiKeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If bytMiKeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' After the lookup, the branch key goes into Tag, its number into Text and its
            ' description into Label18; a zero key means nothing was picked and the field is left
            ' unchanged.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            bytMiKeyAscii = 0
        End If

        ' Setting Handled to True for a zeroed key keeps the character out of the box, which
        ' covers both filtered keys and the '*' used for the lookup.
        If bytMiKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1 for the end branch: Enter moves on to the currency field, and '*'
    ''' fills Tag, Text and Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim bytMiKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(bytMiKeyAscii)) = 0 Then
            bytMiKeyAscii = 0
        Else
            If bytMiKeyAscii = 13 Then
                TextBox19.Focus()
            End If
        End If
        If bytMiKeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            bytMiKeyAscii = 0
        End If
        If bytMiKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Date fields have no character filter. Enter moves forward, and '*' shows the date control's
    ''' own message.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim bytMiKeyAscii As Short = Asc(e.KeyChar)

        If bytMiKeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If bytMiKeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim bytMiKeyAscii As Short = Asc(e.KeyChar)

        If bytMiKeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If bytMiKeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Currency code field: Enter moves to the rate, and '*' opens the currency lookup, filling the
    ''' key into Tag, the number into Text and the description into Label12.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim bytMiKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(bytMiKeyAscii)) = 0 Then
            bytMiKeyAscii = 0
        Else
            If bytMiKeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If bytMiKeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            bytMiKeyAscii = 0
        End If
        If bytMiKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Rate field: it only filters keys and moves to the Show button on Enter, with no lookup.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim bytMiKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(bytMiKeyAscii)) = 0 Then
            bytMiKeyAscii = 0
        Else
            If bytMiKeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If bytMiKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow keys cycle through the fields: Down goes TextBox1 → TextBox2 → TextBox19 →
    ''' TxtMoneda1 → TextBox1, and Up goes the reverse way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' From the date fields, Up on Fecha1 jumps to the rate, and Down on Fecha2 jumps to the first
    ''' branch field.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validation comes first so that condiciones is only rebuilt from valid fields, and it is
    ''' rebuilt just before the report so it matches the current inputs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            Me.MovimientoVenta()
        End If
    End Sub

    Private Sub MovimientoVenta()

        ' Always 0 here; it is passed straight through to the report query.
        Dim AgrupadoPor As Byte = 0

        Ver = New VerInformes

        reporte = New Reportes.infResumenMovimiento
        ' The query gets the currency key from TextBox19.Tag rather than its shown number. It also
        ' gets the rate text, the decimal count from DecimalMoneda, the branch numbers and
        ' descriptions, both dates, and the filter text.
        reporte.SetDataSource(informe.InfResumenMovimientos(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, AgrupadoPor))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized

        Ver.Show()

    End Sub

    ''' <summary>
    ''' Each fragment starts with "AND " and ends with a space, so fragments chain together. For
    ''' example, TextBox1 "001" with an empty TextBox2 gives "AND S.NUMSUCURSAL &gt;= '001' ";
    ''' filling both adds both bounds.
    ''' </summary>
    Private Sub ArmarCondicion()

        condiciones = ""

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Doubling single quotes keeps a typed quote inside the SQL literal, so O'B becomes
            ' 'O''B'.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        ' The dates use each control's FechaCadena text cast to DATETIME; an empty date adds no
        ' bound on that side.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND FECHACOBRO >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME) AND FECHACOBRO <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND FECHACOBRO >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND FECHACOBRO <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If

    End Sub


    ''' <summary>
    ''' Returns False on the first failed check, shows a message and moves focus to the field at
    ''' fault; the currency and the rate are required.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' This is a string comparison, not a numeric one, so "2" to "10" is rejected because
            ' "2" sorts after "1".
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox19.Text.Trim = vbNullString Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = vbNullString Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' On leaving a branch field, funcion.descripcion_rango receives the box and its label, and any
    ''' message it returns is shown.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' These two handlers have no Handles clause, so they run only if something attaches them.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' After the currency code is checked, an empty code brings back the default currency.
    ''' Otherwise DecimalMoneda runs first, setting TxtMoneda1's decimal count before
    ''' MonedaCotizacion writes the rate into it.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        If TextBox19.Text = vbNullString Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub

    ''' <summary>
    ''' Takes the first row returned for the company, using the "PRIORIDAD" argument. With no rows,
    ''' Rows(0) throws, the Catch swallows it, and the Finally warns only if the currency field is
    ''' still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim Tabla As DataTable

        Try

            Tabla = New DataTable

            Tabla = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

            TextBox19.Tag = Tabla.Rows(0).Item("CODMONEDA")
            TextBox19.Text = Tabla.Rows(0).Item("NUMMONEDA")
            Label12.Text = Tabla.Rows(0).Item("DESMONEDA")

            DecimalMoneda()
            MonedaCotizacion()

        Catch ex As Exception

        Finally
            If TextBox19.Text = vbNullString Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rate for the chosen currency on Fecha2's date from the first row's
    ''' COTIZACION1VENTA. Any failure, including no rows, clears the field.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim Tabla As DataTable

        Try

            'cargar la cotizacion del articulo
            Tabla = New DataTable

            Tabla = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(Tabla.Rows(0).Item("COTIZACION1VENTA"))

        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            ' The warning appears both for a missing rate and for a rate of zero, and it names the
            ' date that was looked up.
            If TxtMoneda1.Text = vbNullString OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " _
                        & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate decimal counts: the rate box's count depends on the company-wide
    ''' DecimalPrincipal setting, and canDecimales depends on the chosen currency.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        'Verificar si la moneda permite
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            ' For example, a currency whose DECIMALES value is "0" makes the report get 0 decimals
            ' even when the company setting allows decimals.
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

End Class
End Namespace
