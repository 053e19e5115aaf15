' A form that collects filters for branch range, client range, date range, currency with exchange
' rate, and payment type, then opens a report viewer fed by Informe.InfResumenMovimientosClientes.
' On load it wires events, resets the fields to defaults (today as the Hasta date, plus the
' default currency with its decimals and rate), sets captions, and restores window state and
' gradient colours from ElriVo.xml. On closing it writes those three values back. The key handlers
' filter typed characters against StringCadena, move focus on Enter and the arrow keys, and open a
' lookup on '*'. Mostrar runs Validaciones, then ArmarCondicion to rebuild the SQL filter string,
' then MovimientoVenta, which passes that string and the screen values to the report.
Namespace Stock
Partial Class ResumenMovimientosClientes
    ''' <summary>
    ''' SQL filter fragment, rebuilt from scratch by ArmarCondicion on each Mostrar click and passed
    ''' to the report data source.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count passed to the report: 0 when the chosen currency's DECIMALES column is "0",
    ''' otherwise CANDECIMALESIMPORTE; set by DecimalMoneda.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names captured by ColorChanged; _Closing writes them to the Color1 and Color2 entries
    ''' in ElriVo.xml.
    ''' </summary>
    Dim Color1, Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, _
 ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints at once so the gradient drawn in OnPaintBackground shows the new colour.
        Me.Refresh()
        ' Stored by name, or as an ARGB hex code for custom colours, so Configuraciones can rebuild
        ' them with AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor in
    ''' place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Drawing.Brush

        ' Any exception while building or filling the brush is swallowed, so painting skips the
        ' gradient rather than failing. For example, LinearGradientBrush rejects an empty
        ' rectangle, which a minimized window can produce.
        Try
            lgBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
             Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch

        Finally
            ' lgBrush stays Nothing when the constructor throws, so it is disposed only if it was
            ' created.
            If Not lgBrush Is Nothing Then lgBrush.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched over the client rectangle, so every resize needs a full
        ' repaint or stale bands would remain.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. The file, its configuration/Usuario element
    ''' and a key attribute on every add entry must exist; nothing here catches a failure. Entries
    ''' are keyed by the form Name: the bare Name holds "1" for maximized, and Name &amp; "Color1"
    ''' and Name &amp; "Color2" hold colour names.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = Asm.Location
        Path = System.IO.Path.GetDirectoryName(Path)

        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(Path & "\ElriVo.xml")

        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(infoReader.FullName)

        ' Walks every child of the Usuario element. Only "add" elements are examined, so comments
        ' and other nodes are skipped. The three key tests are independent, and an entry whose key
        ' matches none of them is ignored.
        For Each Hijo As System.Xml.XmlNode In Doc("configuration")("Usuario")
            If Hijo.Name = "add" Then
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the same file, overwrites the value of the matching add
    ''' entries, and saves the whole document. Entries are only updated, never created, so a form
    ''' with no entries in the file gets nothing stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = Asm.Location
        Path = System.IO.Path.GetDirectoryName(Path)

        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(Path & "\ElriVo.xml")

        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(infoReader.FullName)

        For Each Hijo As System.Xml.XmlNode In Doc("configuration")("Usuario")
            If Hijo.Name = "add" Then
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' "1" is the value Configuraciones reads back as maximized; any other
                        ' window state is stored as "0".
                        Hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Hijo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Hijo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the entire file, so changes made to it by other code since the Load above are
        ' replaced.
        Doc.Save(infoReader.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape. Texto attaches this handler to the form's KeyPress, so
        ' Escape closes the form.
        Dim key As Short = Asc(e.KeyChar)
        If key = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Resets the criteria to their defaults. Fecha2 is set to today before MonedaPredeterminada
    ''' runs, because MonedaCotizacion looks up the rate for Fecha2's date. FlatRadioButton6 selects
    ''' both payment types, which adds no MODALIDADPAGO filter.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label18.Text = ""
        Label30.Text = ""
        Fecha2.ResetText()
        Fecha2.Text = Now.ToShortDateString
        ' Zeroes the shared value that the '*' lookup handlers test after Buscar_Tabla returns.
        Campo_Clave_Tablas = 0
        FlatRadioButton6.Checked = True
        MonedaPredeterminada()
        Fecha2.Focus()
    End Sub

    Sub Texto()
        Label1.Text = "Desde Sucursal*"
        Label6.Text = "Hasta Sucursal*"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda*"
        Label39.Text = "Cotización"
        Label3.Text = "Desde Cliente*"
        Label2.Text = "Hasta Cliente*"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Texto is called only from _Load, so this handler is attached once; a second call would
        ' attach it again and Salir would run twice.
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
    End Sub

    ''' <summary>
    ''' The order matters. Limpiar fills the defaults (including the currency and rate queries),
    ''' Texto sets captions and the Escape handler, and Configuraciones then applies the stored
    ''' window state and colours.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' A character missing from StringCadena becomes 0 and is swallowed below. Enter and '*'
        ' therefore act only if StringCadena contains them.
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then TextBox2.Focus()
        End If
        ' TECLEO *
        If key = 42 Then
            ' Opens the branch lookup. A nonzero Campo_Clave_Tablas afterwards is taken as a
            ' selection: the key goes to Tag, the branch number to the box, and the description to
            ' Label18.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_Clave_Tablas <> 0 Then
                Me.TextBox1.Tag = Campo_Clave_Tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key marks the '*' as handled, so it never lands in the box.
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then TextBox3.Focus()
        End If
        ' TECLEO *
        If key = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_Clave_Tablas <> 0 Then
                Me.TextBox2.Tag = Campo_Clave_Tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label30.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Date boxes skip the StringCadena filter. Enter moves on, and '*' shows the control's own
    ''' Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then Fecha2.Focus()
        ' TECLEO *
        If key = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then TextBox1.Focus()
        ' TECLEO *
        If key = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' The currency box works like the branch boxes, but its lookup fills TextBox19.Tag with the
    ''' currency key that DecimalMoneda and MonedaCotizacion later query.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then TxtMoneda1.Focus()
        End If
        ' TECLEO *
        If key = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_Clave_Tablas <> 0 Then
                Me.TextBox19.Tag = Campo_Clave_Tablas
                Me.TextBox19.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then cmdMostrar.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The Up and Down arrows move focus in a loop. The criteria boxes run TextBox1, TextBox2,
    ''' TextBox3, TextBox4, then cmdMostrar. The currency boxes run Fecha2, TextBox19, TxtMoneda1,
    ''' then back to TextBox1, and Fecha1 goes up to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha arriba.
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down 'Flecha abajo.
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha arriba.
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down 'Flecha abajo.
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha arriba.
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down 'Flecha abajo.
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha arriba.
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down 'Flecha abajo.
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha arriba.
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down 'Flecha abajo.
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha arriba.
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down 'Flecha abajo.
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Nothing happens if validation fails. Otherwise the filter is rebuilt before MovimientoVenta
    ''' reads condiciones.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            MovimientoVenta()
        End If
    End Sub
    ''' <summary>
    ''' Builds a new viewer and report on each call and shows the viewer without blocking, so
    ''' several reports can be open at once.
    ''' </summary>
    Private Sub MovimientoVenta()
        Dim Pedido As String
        Dim desdeHasta As Byte = 0
        ' Pedido is only a caption for the payment type. The actual MODALIDADPAGO filter lives in
        ' condiciones.
        If FlatRadioButton6.Checked = True Then
            Pedido = "CONTADO Y CREDITO"
        End If
        If FlatRadioButton4.Checked = True Then
            Pedido = "CONTADO"
        ElseIf FlatRadioButton5.Checked = True Then
            Pedido = "CREDITO"
        End If
        Ver = New VerInformes
        Reporte = New Reportes.infResumenMovimientoCliente

        ' Passes the currency key and description, the rate text, the decimal count, the branch
        ' numbers and descriptions, the two date strings, the filter string, and desdeHasta, which
        ' is always 0 here, along with the caption.
        Reporte.SetDataSource(Informe.InfResumenMovimientosClientes(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, Me.TextBox1.Text, Me.Label18.Text, Me.TextBox2.Text, Me.Label30.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, desdeHasta, Pedido))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()


    End Sub

    ''' <summary>
    ''' Every fragment starts with AND and ends with a space, so any combination concatenates
    ''' cleanly. For example, branch "01" with an empty Hasta gives "AND S.NUMSUCURSAL &gt;= '01' ".
    ''' When both bounds are empty, that field adds nothing.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        ' SUCURSAl
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Single quotes are doubled so the value stays inside its SQL string literal: O'Leary
            ' becomes 'O''Leary'.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        ' CLIENTE
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND CL.NUMCLIENTE <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        ' FECHA VENTA
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            ' Dates go in as FechaCadena text cast to DATETIME on the SQL side, not as raw box
            ' text.
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        ' FlatRadioButton4 maps to MODALIDADPAGO 0 and FlatRadioButton5 to 1. Any other choice
        ' leaves payment type unfiltered.
        If FlatRadioButton4.Checked Then
            condiciones = condiciones & " AND V.MODALIDADPAGO = 0 " 'CONTADO
        ElseIf FlatRadioButton5.Checked Then
            condiciones = condiciones & " AND V.MODALIDADPAGO = 1 " 'CREDITO
        End If
    End Sub
    ''' <summary>
    ''' Checks the branch bounds, then the currency, then the rate. It stops at the first failure,
    ''' shows a message, and focuses the offending box. Client and date ranges are not checked here.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Si input2 es menor a input1 (En caso de numero).
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        End If
        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' descripcion_rango looks the typed branch number up in SUCURSAL for this company, fills
    ''' Label18, and returns the message to display.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        ' After the currency code is validated, an empty box falls back to the default currency. A
        ' filled one refreshes both decimal settings and the rate for the chosen currency.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' Takes the first row of the PRIORIDAD-ordered default lookup. When no row comes back, Rows(0)
    ''' throws, the Catch swallows it, and the Finally warns if TextBox19 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim mi_DataTable As New DataTable
            mi_DataTable = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = mi_DataTable.Rows(0)("CODMONEDA")
            TextBox19.Text = mi_DataTable.Rows(0)("NUMMONEDA")
            Label12.Text = mi_DataTable.Rows(0)("DESMONEDA")
            ' DecimalMoneda runs before MonedaCotizacion, so the box's decimal setting is in place
            ' when the rate is written into it.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim mi_DataTable As New DataTable
            ' The rate is fetched for the Hasta date in Fecha2 at the time of the call. Changing
            ' Fecha2 later does not refetch it.
            mi_DataTable = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            ' If no row comes back, Rows(0) throws, the Catch clears the box and the Finally shows
            ' the warning.
            TxtMoneda1.TextoSQL(mi_DataTable.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            ' Both an empty box and a text that converts to zero, such as "0", trigger the
            ' warning.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate values. TxtMonedaDecimales on the rate box follows the company-wide
    ''' DecimalPrincipal flag. canDecimales for the report follows the selected currency's DECIMALES
    ''' column.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            ' The string "0" converts implicitly to the Integer 0.
            canDecimales = "0"
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then TextBox4.Focus()
        End If
        ' TECLEO *
        If key = 42 Then
            ' The client lookup passes further column names with their captions: Nombre, DNI, RUC
            ' and Fecha de Ingreso.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_Clave_Tablas <> 0 Then
                Me.TextBox3.Tag = Campo_Clave_Tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label7.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha arriba.
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down 'Flecha abajo.
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The description expression joins the trimmed surname and first name with two spaces, and
        ' the result is shown in Label7.
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            ' Enter in the last criteria box moves straight to the Mostrar button.
            If key = 13 Then cmdMostrar.Focus()
        End If
        ' TECLEO *
        If key = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_Clave_Tablas <> 0 Then
                Me.TextBox4.Tag = Campo_Clave_Tablas
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label5.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha arriba.
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down 'Flecha abajo.
                cmdMostrar.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub
End Class
End Namespace
