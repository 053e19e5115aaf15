' Runs a report filter form for supplier invoices, built on invoice-date, payment-order-date and
' supplier-number ranges, with a choice between two report layouts. Mostrar first runs
' Validaciones, which rejects reversed ranges. ArmarCondicion then turns the filled fields into
' SQL AND fragments in the condicion field, and infResumenVentasCliente passes them to the report
' builder and opens the result in a maximized viewer. Window state and the two gradient colours
' are kept in ElriVo.xml next to the running assembly: Configuraciones reads them at Load and
' _Closing writes them back. Keyboard handlers move focus through the fields with Enter and the
' arrow keys, and '*' either shows a date field's message or opens a supplier search.
Namespace Stock
Partial Public Class FacturasPendientesSinChequeConfeccionado
    Private i As Integer
    ''' <summary>
    ''' condicion starts empty on every ArmarCondicion call and is read by infResumenVentasCliente,
    ''' so the two must run in that order for the report to use the current filters.
    ''' </summary>
    Dim condicion As String = ""
    Dim condicioncliente As String = ""
    Private orden As String
    Private grupo As String
    Private resumen As Integer
    ''' <summary>
    ''' Color1 and Color2 hold the colour names last reported by ColorChanged. _Closing writes them
    ''' to ElriVo.xml, and they stay Nothing until a colour change event has fired.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Private canDecimales As Integer

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. The names are then cached so the closing
    ''' handler can save them without reading the pickers again.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim LinearBrush As System.Drawing.Brush = Nothing
        ' The empty Catch swallows drawing failures, such as the ArgumentException
        ' LinearGradientBrush raises for a client rectangle of zero width or height, as on a
        ' minimized form. The background is then left unpainted instead of crashing the paint.
        Try
            ' ForwardDiagonal blends from TopLeftColor at the top-left corner to BottomRightColor
            ' at the bottom-right corner of the client area.
            LinearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LinearBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Disposal sits in Finally so the brush's GDI+ resources are released whether filling
            ' succeeded or threw.
            If LinearBrush IsNot Nothing Then
                LinearBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' The gradient is computed over the whole ClientRectangle, so a size change alters every
        ' pixel of it. Refresh repaints the full surface instead of only the newly exposed strips.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the "add" entries
    ''' under configuration/Usuario. The entry keyed by the form name sets maximized ("1") or normal
    ''' window state. The entries keyed with a Color1 or Color2 suffix are colour names. Keys that
    ''' are absent leave the designer defaults. A missing file or a missing Usuario element throws
    ''' out of Load.
    ''' </summary>
    Private Sub Configuraciones()

        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = assem.Location
        Dim _path As String = path
        ' GetDirectoryName drops the assembly file name, so ElriVo.xml is looked up in the folder
        ' of the running assembly, whatever the current directory is.
        _path = System.IO.Path.GetDirectoryName(path)
        Dim fi As New System.IO.FileInfo(_path & "\ElriVo.xml")
        Dim xmldoc As New System.Xml.XmlDocument

        xmldoc.Load(fi.FullName)
        'Recuperamos la etiqueta principal
        For Each node As System.Xml.XmlNode In xmldoc("configuration")("Usuario")

            If node.Name = "add" Then
                ' Each lookup assumes the node has both key and value attributes. An "add" node
                ' missing either one raises a NullReferenceException, which leaves Load.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than exactly "1", including "0" or an empty string, restores
                    ' a normal window.
                    If (node.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName resolves known names such as "Red". An unrecognised name
                    ' returns a colour with all ARGB components zero instead of raising an error.
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next

    End Sub


    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = assem.Location
        Dim _path As String = path
        _path = System.IO.Path.GetDirectoryName(path)
        Dim fi As New System.IO.FileInfo(_path & "\ElriVo.xml")
        Dim xmldoc As New System.Xml.XmlDocument

        ' The file is loaded again here instead of reusing the document read at Load, so changes
        ' made to other entries while the form was open are kept.
        xmldoc.Load(fi.FullName)
        'Recuperamos la etiqueta principal
        For Each node As System.Xml.XmlNode In xmldoc("configuration")("Usuario")

            ' Only "add" entries that already exist are rewritten. If a key for this form is
            ' missing, that setting is not saved and no entry is created.
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        ' "1" and "0" mirror the test in Configuraciones, where only "1" restores
                        ' a maximized window. A minimized form is saved as "0".
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If

            End If

        Next

        ' Save overwrites the file in place. A missing file, a missing Usuario element or a failed
        ' write raises an exception from the Closing handler.
        xmldoc.Save(fi.FullName)

    End Sub
    ''' <summary>
    ''' Texto attaches this handler with AddHandler instead of Handles, so Escape only closes the
    ''' form after Texto has run.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc gives the character code, and 27 is Escape.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every filter to empty and selects RadioButton1, so after Load or the Limpiar button
    ''' the first report type is the default. Label8 and Label12 hold the supplier names shown
    ''' beside the two supplier codes.
    ''' </summary>
    Sub Limpiar()
        Me.Fecha1.Text = ""
        Me.Fecha2.Text = ""
        Me.Fecha3.Text = ""
        Me.Fecha4.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.Label8.Text = ""
        Me.Label12.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha2.Text = ""
        Me.Fecha3.Text = ""
        Me.Fecha4.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""

        RadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' Besides the captions and tooltips, each call attaches one more Salir handler. Texto must
    ''' therefore run only once, as Load does, or Escape would run Salir several times.
    ''' </summary>
    Sub Texto()
        Me.Label17.Text = "Desde Fecha Factura"
        Me.Label18.Text = "Hasta Fecha Factura"
        Me.Label1.Text = "Desde Fecha Orden de Pago"
        Me.Label2.Text = "Hasta Fecha Orden de Pago"
        Me.Label3.Text = "Desde Proveedor"
        Me.Label21.Text = "Hasta Proveedor"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Me.Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours override designer values.
    ''' If it throws, the earlier steps have already taken effect.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Validaciones stops at the first reversed range. In that case ArmarCondicion does not
        ' run, and condicion keeps the value from the previous successful click.
        If Validaciones() = True Then
            ArmarCondicion()
            infResumenVentasCliente()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 13 is Enter, which moves focus forward along the chain Fecha1, Fecha2, Fecha3, Fecha4,
        ' cmdMostrar. 42 is '*', which in the date fields only passes the field's Mensaje value to
        ' Mensaje.
        If KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.Fecha3.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Validated fires after focus leaves the field, so the field's Mensaje value is passed to
    ''' Mensaje each time the user leaves it.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    Private Function Validaciones() As Boolean

        ' A range is checked only when both ends are filled, since a single end is an open range
        ' that cannot be reversed. The plain And evaluates both sides.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            'comparo que las fecha que son agrupadas
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        If Me.Fecha3.FechaCadena <> "" And Me.Fecha4.FechaCadena <> "" Then
            'comparo que las fecha que son agrupadas
            If Fecha4.FechaDate < Fecha3.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Me.Fecha4.Focus()
                Return False
            End If
        End If
        ' Example: TextBox9 "20" and TextBox10 "5" are both numeric, Val gives 20 > 5, so the pair
        ' is rejected and focus goes to TextBox10. Comparing them as text would have accepted the
        ' pair, because "20" sorts before "5".
        If Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            If IsNumeric(Me.TextBox9.Text) And IsNumeric(Me.TextBox10.Text) Then
                If Val(Me.TextBox9.Text) > Val(Me.TextBox10.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox10.Focus()
                    Return False
                End If
            Else
                ' When either text is not numeric, the trimmed strings are compared as strings.
                ' For example, "B10" against "A99" is rejected because "B" sorts after "A".
                If Me.TextBox9.Text.Trim > Me.TextBox10.Text.Trim Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox10.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Sub FlatCheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub ArmarCondicion()

        ' Both strings start empty so repeated clicks do not pile up fragments from earlier runs.
        condicion = ""
        condicioncliente = ""
        ' For each pair of fields, both filled gives BETWEEN (inclusive at both ends), only the
        ' start gives >=, and only the end gives <=. If neither is filled, nothing is added. Each
        ' fragment starts with AND, so condicion only makes sense appended after another
        ' condition.
        If Me.Fecha1.FechaCadena.Trim.Length <> 0 And Me.Fecha2.FechaCadena.Trim.Length <> 0 Then
            ' The date text is put into the SQL as typed, and the server's CAST decides how that
            ' text is read as a date.
            condicion = condicion & " AND CAST(C.FECHACOMPRA AS DATETIME) BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND  CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena.Trim.Length <> 0 And Me.Fecha2.FechaCadena.Trim.Length = 0 Then
            condicion = condicion & " AND CAST(C.FECHACOMPRA AS DATETIME) >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena.Trim.Length = 0 And Me.Fecha2.FechaCadena.Trim.Length <> 0 Then
            condicion = condicion & " AND CAST(C.FECHACOMPRA AS DATETIME) <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Me.Fecha3.FechaCadena.Trim.Length <> 0 And Me.Fecha4.FechaCadena.Trim.Length <> 0 Then
            condicion = condicion & " AND CAST(OP.FECORDEN AS DATETIME) BETWEEN CAST('" & Me.Fecha3.FechaCadena & "' AS DATETIME) AND  CAST('" & Me.Fecha4.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha3.FechaCadena.Trim.Length <> 0 And Me.Fecha4.FechaCadena.Trim.Length = 0 Then
            condicion = condicion & " AND CAST(OP.FECORDEN AS DATETIME) >= CAST('" & Me.Fecha3.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha3.FechaCadena.Trim.Length = 0 And Me.Fecha4.FechaCadena.Trim.Length <> 0 Then
            condicion = condicion & " AND CAST(OP.FECORDEN AS DATETIME) <= CAST('" & Me.Fecha4.FechaCadena & "' AS DATETIME) "
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            ' Example: TextBox9 "100" with TextBox10 empty yields "AND RTRIM(P.NUMPROVEEDOR) >=
            ' '100' ". Doubling apostrophes keeps a typed quote inside the literal, so O'B becomes
            ' 'O''B'. The server compares these values as strings.
            condicion = condicion & "AND RTRIM(P.NUMPROVEEDOR) >= " & "'" & TextBox9.Text.Trim.Replace("'", "''") & "'" & " AND RTRIM(P.NUMPROVEEDOR) <= " & "'" & TextBox10.Text.Trim.Replace("'", "''") & "'" & " "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condicion = condicion & "AND RTRIM(P.NUMPROVEEDOR) >= " & "'" & TextBox9.Text.Trim.Replace("'", "''") & "'" & " "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND RTRIM(P.NUMPROVEEDOR) <= " & "'" & TextBox10.Text.Trim.Replace("'", "''") & "'" & " "
        End If

    End Sub

    Private Sub infResumenVentasCliente()

        ' A new viewer is created on each call, so every Mostrar click opens a separate window.
        ver = New VerInformes
        Dim titulo As String
        Dim tipoInforme As Byte

        ' A checked RadioButton1 selects tipoInforme 1 with the FacturasSinCheque report;
        ' otherwise tipoInforme 2 with infOrdenPagoChequeSinLiquidacio. Both branches pass the
        ' same field texts and condicion to InfFacturasSinCheque; only the title, report class and
        ' type differ.
        If RadioButton1.Checked Then

            titulo = "Facturas a Proveedores Sin Cheque Confeccionado"
            reporte = New Reportes.FacturasSinCheque
            tipoInforme = 1


            ' The raw field texts are passed along with condicion, even though condicion already
            ' holds the filters built from them.
            reporte.SetDataSource(informe.InfFacturasSinCheque(Me.Fecha1.Text, Me.Fecha2.Text, Me.Fecha3.Text, Me.Fecha4.Text, Me.TextBox9.Text, Me.TextBox10.Text, condicion, titulo, tipoInforme))

            ver.MyCrystalReportViewer1.DisplayGroupTree = False 'para que oculte el arbol de grupos.
            ver.MyCrystalReportViewer1.ReportSource = reporte
            ver.WindowState = FormWindowState.Maximized
            ver.Show()

        Else


            titulo = "Facturas a Proveedores con Cheques sin Recibo de Cancelacion "
            reporte = New Reportes.infOrdenPagoChequeSinLiquidacio
            tipoInforme = 2


            reporte.SetDataSource(informe.InfFacturasSinCheque(Me.Fecha1.Text, Me.Fecha2.Text, Me.Fecha3.Text, Me.Fecha4.Text, Me.TextBox9.Text, Me.TextBox10.Text, condicion, titulo, tipoInforme))

            ver.MyCrystalReportViewer1.DisplayGroupTree = False 'para que oculte el arbol de grupos.
            ver.MyCrystalReportViewer1.ReportSource = reporte
            ver.WindowState = FormWindowState.Maximized
            ver.Show()

        End If

    End Sub

    ''' <summary>
    ''' Tag receives the CODPROVEEDOR key for the typed NUMPROVEEDOR. Label8 receives the supplier
    ''' name shown beside the code.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label8, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Me.TextBox9.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox9.Text.Trim, EmpCodigo)

        Mensaje(funcion.validacion_rango_informe(Me.TextBox9, Me.TextBox10))
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            'buscar
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A Campo_clave_tablas value of "0" clears the code, tag and label. Any other value is
            ' stored in Tag and used as the CODPROVEEDOR value for looking up the number shown in
            ' the box and the name shown in Label8.
            If Campo_clave_tablas = "0" Then
                TextBox9.Tag = 0
                TextBox9.Text = ""
                Me.Label8.Text = ""
            Else
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Me.Label8.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            ' Setting KeyAscii to zero leads to e.Handled, so the '*' itself is never typed into
            ' the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' Up and Down move focus here without setting Handled, unlike in the date fields.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha4.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' Works like TextBox9_Validated for the upper end: Label12 gets the name and Tag the
        ' CODPROVEEDOR for the typed number. The same range check then runs on the pair.
        Mensaje(funcion.descripcion_rango(Me.TextBox10, Me.Label12, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))

        Me.TextBox10.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox10.Text.Trim, EmpCodigo)

        Mensaje(funcion.validacion_rango_informe(Me.TextBox9, Me.TextBox10))
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter on the upper supplier box returns focus to Fecha1, so the supplier fields form
            ' a loop TextBox9, TextBox10, Fecha1 apart from the date chain that ends at
            ' cmdMostrar.
            Me.Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            'buscar
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Me.Label12.Text = ""
            Else
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Me.Label12.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje)
    End Sub

    Private Sub Fecha4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.Validated
        Mensaje(Fecha4.Mensaje)
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.Fecha4.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha3.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Down from the last date field moves to the supplier boxes at TextBox9, and TextBox9's Up key
    ''' leads back here.
    ''' </summary>
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter on the last date field moves focus to the Mostrar button, so a further Enter
            ' runs the report.
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha4.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to Fecha2 and Down forward to Fecha4. Handled stops the arrow key from also
    ''' reaching the date control.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub
End Class

End Namespace
