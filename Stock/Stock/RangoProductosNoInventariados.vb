Namespace Stock
Partial Public Class RangoProductosNoInventariados

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Dim condiciones As String = ""
    Dim condicionesInventario As String = ""
    Dim canDecimales As Integer
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Keeps the colour names for _Closing to save, and repaints because the gradient is drawn from
    ''' both pickers.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the form as a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush throws on an empty rectangle, such as a minimized window. The empty
    ''' Catch then skips painting, and Finally frees the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LGBrush As System.Drawing.Brush
        Try
            LGBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not LGBrush Is Nothing Then
                LGBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient depends on ClientRectangle, so any size change needs a full repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()

        ' Tengo que obtener la ubicación de la aplicación
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaDeInstalacion As String = Ensamblado.Location
        Dim rutaDelDirectorio As String = rutaDeInstalacion
        rutaDelDirectorio = System.IO.Path.GetDirectoryName(rutaDeInstalacion)

        ' The settings file is read from the folder of the running assembly. Load throws if it is
        ' missing, and nothing here catches that, so the form fails to load.
        Dim configuracion As New System.IO.FileInfo(rutaDelDirectorio + "\ElriVo.xml")
        ' Creo el objeto
        Dim documento As New System.Xml.XmlDocument
        ' With no resolver, DTDs and external entities in the settings file are not fetched.
        documento.XmlResolver = Nothing

        ' Cargo el archivo de configuración
        documento.Load(configuracion.FullName)

        ' Obtengo el nodo con las configuraciones que necesito.
        For Each elemento As System.Xml.XmlNode In documento("configuration")("Usuario")
            'Si es un nodo "add" !!!
            If elemento.Name = "add" Then
                '  ¿Es el valor que estoy buscando?
                If elemento.Attributes.GetNamedItem("key").Value = "ControlCargaInventario" Then
                    ' Only "1" maximizes the window; any other value, including an empty one,
                    ' leaves it normal.
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor1" Then
                    ' Colours are stored by Color.Name. Named colours round-trip through FromName.
                    ' A custom colour is saved as its hex ARGB text, which FromName does not
                    ' recognise.
                    TopLeftColor.Color = System.Drawing.Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' On closing, writes the window state and colours back into the same file. Only existing "add"
    ''' entries under configuration/Usuario are updated; missing keys are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Tengo que obtener la ubicación de la aplicación
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaDeInstalacion As String = Ensamblado.Location
        Dim rutaDelDirectorio As String = rutaDeInstalacion
        rutaDelDirectorio = System.IO.Path.GetDirectoryName(rutaDeInstalacion)

        Dim configuracion As New System.IO.FileInfo(rutaDelDirectorio + "\ElriVo.xml")
        ' Creo el objeto
        Dim documento As New System.Xml.XmlDocument
        documento.XmlResolver = Nothing

        ' Cargo el archivo de configuración
        documento.Load(configuracion.FullName)

        ' Obtengo el nodo con las configuraciones que necesito.
        For Each elemento As System.Xml.XmlNode In documento("configuration")("Usuario")
            'Si es un nodo "add" !!!
            If elemento.Name = "add" Then
                '  ¿Es el valor que estoy buscando?
                If elemento.Attributes.GetNamedItem("key").Value = "ControlCargaInventario" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor1" Then
                    ' Color1 and Color2 are set only in ColorChanged.
                    elemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the settings file in the application folder, so that folder must be writable
        ' when the form closes.
        documento.Save(configuracion.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Esc (27) closes the form. This is attached in texto, and KeyPreview lets the form see
        ' keys before its controls.
        Dim numAscii As Short = Asc(e.KeyChar)
        If numAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox11.Text = ""
        Me.Label15.Text = ""
        Me.Label16.Text = ""
        Me.Label18.Text = ""
        Me.Label30.Text = ""
        Me.Label19.Text = ""
        ' ResetText clears the date controls before today's date is set. Both bounds therefore
        ' start as today, and the date filter applies unless the user empties them.
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        FlatCheckBox1.Checked = True
        RadioButton2.Checked = True
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        ' Zero means no lookup result. The '*' handlers treat zero as a cancelled search.
        Campo_clave_tablas = 0
        Me.TextBox1.Focus()
    End Sub

    Public Sub texto()
        Label1.Text = "Desde Sucursal*"
        Label4.Text = "Hasta Sucursal*"
        Label17.Text = "Desde Producto*"
        Label14.Text = "Hasta Producto*"
        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"
        Label12.Text = "Número de Apertura"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        GroupBox1.Text = "Orden"
        RadioButton1.Text = "Código"
        RadioButton2.Text = "Descripción"

        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' texto must run only once, or Esc gets one extra handler per call.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Limpiar sets default values, texto sets captions and the Esc handler, and
        ' Configuraciones then applies the saved window state and colours.
        Call AsignarEventos(Me)

        Limpiar()
        texto()
        Configuraciones()
        Me.cmdMostrar.Focus()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        ' ArmarCondicion must run before ProductosNoInventariados, which reads the two condition
        ' fields.
        If Validaciones() Then
            ArmarCondicion()
            ProductosNoInventariados()
        End If

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim numAscii As Short = Asc(e.KeyChar)

        ' Keys missing from StringCadena are swallowed. Enter only moves focus if it is in
        ' StringCadena, and '*' (42) only opens the lookup if it is too.
        If InStr(StringCadena, Chr(numAscii)) = 0 Then
            numAscii = 0
        Else
            If numAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If numAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The lookup fills the shared Campo_* values. Tag takes the internal key and Text the
            ' visible number.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            numAscii = 0
        End If
        If numAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim numAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numAscii)) = 0 Then
            numAscii = 0
        Else
            If numAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If numAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            numAscii = 0
        End If
        If numAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim numAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numAscii)) = 0 Then
            numAscii = 0
        Else
            If numAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If numAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            numAscii = 0
        End If
        If numAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim numAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numAscii)) = 0 Then
            numAscii = 0
        Else
            If numAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If numAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            numAscii = 0
        End If
        If numAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim numAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numAscii)) = 0 Then
            numAscii = 0
        Else
            If numAscii = 13 Then
                Me.cmdMostrar.Focus()
            End If
        End If
        If numAscii = 42 Then
            ' The search runs over aperturas joined to their branch and shows "number - branch
            ' name" as the description.
            Buscar_Tabla("APERTURACIERREINVENTARIO A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL", "RTRIM(NUMSUCURSAL) + ' - ' + RTRIM(S.DESSUCURSAL)", "CODINVENTARIOAPERTURA", "NUMINVENTARIOAPERTURA", "Buscar Apertura de Inventario", "CODINVENTARIOAPERTURA IS NOT NULL AND A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAINICIO,103)", "Fecha de Apertura", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            numAscii = 0
        End If
        If numAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim numAscii As Short = Asc(e.KeyChar)

        If numAscii = 13 Then
            Fecha2.Focus()
        ElseIf numAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub

    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim numAscii As Short = Asc(e.KeyChar)

        If numAscii = 13 Then
            TextBox11.Focus()
        ElseIf numAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Up/Down move through the fields in form order. Up from the first branch box goes to the
    ''' second date.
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
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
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
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        ' Tag holds CODSUCURSAL for the typed NUMSUCURSAL. ArmarCondicion filters inventory rows
        ' by this Tag, not by the text.
        TextBox1.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        TextBox2.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
    End Sub

    ''' <summary>
    ''' Product boxes keep no Tag here. Both product filters use the barcode text itself.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label16, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label19, "NUMINVENTARIOAPERTURA", "APERTURACIERREINVENTARIO", "CODSUCURSAL", EmpCodigo))
        ' descripcion_rango was given CODSUCURSAL as its description column, so Label19 holds a
        ' branch code at this point. That code is then replaced with "number - name". The order
        ' must stay.
        Me.Label19.Text = funcion.ExecuteScalar("SELECT (RTRIM(NUMSUCURSAL) + ' - ' + RTRIM(DESSUCURSAL)) AS SUCURSAL FROM SUCURSAL WHERE CODSUCURSAL = '" & Replace(Me.Label19.Text, "'", "''") & "'")
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated

        Mensaje(Fecha2.Mensaje)
        ' An emptied end date goes back to today, so the upper bound is present again after
        ' leaving the field.
        If Fecha2.FechaCadena = "" Then
            Me.Fecha2.Text = Now.ToShortDateString()
        End If

    End Sub

    Public Function Validaciones() As Boolean

        ' A range is checked only when both ends are filled; a single bound is always accepted.
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            ' These are text comparisons, not numeric ones. The range filters in ArmarCondicion
            ' also compare quoted strings.
            If Me.TextBox1.Text > Me.TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If

        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            If Me.TextBox7.Text > Me.TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox8.Focus()
                Return False
            End If
        End If

        ' An empty FechaCadena means that date bound is not set.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub ArmarCondicion()

        ' Reset so repeated Mostrar clicks do not stack earlier filters.
        condiciones = ""
        condicionesInventario = ""
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Replace(Me.TextBox1.Text, "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(Me.TextBox2.Text, "'", "''") & "' "
            ' Inventory rows are limited by branch key (Tag) while the main filter uses branch
            ' number (Text). Both must describe the same branches.
            condicionesInventario = condicionesInventario & "AND I.CODSUCURSAL >= '" & Replace(Me.TextBox1.Tag, "'", "''") & "' AND I.CODSUCURSAL <= '" & Replace(Me.TextBox2.Tag, "'", "''") & "' "
        End If
        ' Open-ended ranges: only the bound that was entered is applied.
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Replace(Me.TextBox1.Text, "'", "''") & "'"
            condicionesInventario = condicionesInventario & "AND I.CODSUCURSAL >= '" & Replace(Me.TextBox1.Tag, "'", "''") & "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Replace(Me.TextBox2.Text, "'", "''") & "' "
            condicionesInventario = condicionesInventario & "AND I.CODSUCURSAL <= '" & Replace(Me.TextBox2.Tag, "'", "''") & "' "
        End If

        If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & Replace(Me.TextBox7.Text, "'", "''") & "' AND P.CODIGOBARRA <= '" & Replace(Me.TextBox8.Text, "'", "''") & "' "
            condicionesInventario = condicionesInventario & "AND P.CODIGOBARRA >= '" & Replace(Me.TextBox7.Text, "'", "''") & "' AND P.CODIGOBARRA <= '" & Replace(Me.TextBox8.Text, "'", "''") & "' "
        End If
        If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & Replace(Me.TextBox7.Text, "'", "''") & "'"
            condicionesInventario = condicionesInventario & "AND P.CODIGOBARRA >= '" & Replace(Me.TextBox7.Text, "'", "''") & "'"
        End If
        If Me.TextBox7.Text.Length = 0 And Me.TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & Replace(Me.TextBox8.Text, "'", "''") & "' "
            condicionesInventario = condicionesInventario & "AND P.CODIGOBARRA <= '" & Replace(Me.TextBox8.Text, "'", "''") & "' "
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condicionesInventario = condicionesInventario & " AND I.FECHAINVENTARIO /*not*/ BETWEEN CAST('" + Replace(Me.Fecha1.FechaCadena, "'", "''") + "' AS DATETIME ) AND CAST('" + Replace(Me.Fecha2.FechaCadena, "'", "''") + "' AS DATETIME ) "
            ' The last-inventory filter uses only the end date. With just a start date,
            ' condiciones gets no date condition.
            condiciones = condiciones & " AND PS.ULTIMOINVENTARIO <= CAST('" + Replace(Me.Fecha2.FechaCadena, "'", "''") + "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicionesInventario = condicionesInventario & " AND I.FECHAINVENTARIO >= CAST('" + Replace(Me.Fecha1.FechaCadena, "'", "''") + "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicionesInventario = condicionesInventario & " AND I.FECHAINVENTARIO <= CAST('" + Replace(Me.Fecha2.FechaCadena, "'", "''") + "' AS DATETIME ) "
            condiciones = condiciones & " AND PS.ULTIMOINVENTARIO <= CAST('" + Replace(Me.Fecha2.FechaCadena, "'", "''") + "' AS DATETIME ) "
        End If

        If Me.TextBox11.Text <> "" Then
            ' Val reads leading digits and gives 0 for text with none. For example, "12A" filters
            ' on apertura 12.
            condicionesInventario = condicionesInventario & " AND I.CODINVENTARIOAPERTURA = " & Val(Me.TextBox11.Text) & " "
        End If

    End Sub

    Public Sub ProductosNoInventariados()
        ' RadioDetallado is 1 when the title is printed on every page. RadioOrden is 0 for order
        ' by code and 1 for order by description.
        Dim RadioDetallado As Byte
        Dim RadioOrden As Byte

        If FlatCheckBox1.Checked Then
            RadioDetallado = 1
        Else
            RadioDetallado = 0
        End If

        If RadioButton1.Checked Then
            RadioOrden = 0
        Else
            RadioOrden = 1
        End If

        ' A new viewer and report are created on every click. The viewer is shown modeless, so
        ' several reports can be open at once.
        ver = New VerInformes
        reporte = New Reportes.infRangoProductosNoInventariados

        ' The labels pass the shown descriptions of the range bounds, not the codes, together with
        ' the raw date strings and both filters.
        reporte.SetDataSource(informe.infProductosNoInventariados(Label18.Text, Label30.Text, Label16.Text, Label15.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, RadioDetallado, RadioOrden, condicionesInventario))

        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

End Class
End Namespace
