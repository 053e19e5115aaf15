' Collects from/to ranges for origin branch, destination branch, product barcode, supplier and
' transfer date, then shows the infReposicionStockVendidos report in a VerInformes window. On load
' the form clears its inputs, sets captions and default origin branches, and restores its window
' state and gradient colors from ElriVo.xml. _Closing writes those settings back to the same file.
' Pressing Mostrar runs Validaciones, then ArmarCondicion builds SQL filter text in the shared
' condicion field, and infRangoMonedaCotizacion passes it on with the date strings, description
' labels and the titulo flag. Each range box drops keys not found in StringCadena, opens a lookup
' on '*', and moves focus with Enter and the arrow keys.
Imports WinPopup

Namespace Stock
Partial Public Class RangoReposicionStockVendidos
    Dim ds1, ds2 As DataSet
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' Filter text built by ArmarCondicion, emptied by Limpiar and handed to the report by
    ''' infRangoMonedaCotizacion. Every clause it can hold begins with AND, so a non-empty value
    ''' always starts with AND after at most one space.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Names of the two gradient colors as last stored by ColorChanged. _Closing writes both
    ''' strings to ElriVo.xml as they stand, whatever their current value.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Set to 1 when FlatCheckBox1 is checked and 0 otherwise, just before each report run, and
    ''' passed as the last report argument.
    ''' </summary>
    Dim titulo As Byte

    ''' <summary>
    ''' Refresh repaints the gradient with the new colors. The color names are kept as strings so
    ''' _Closing can save them and Configuraciones can read them back through Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' instead of the plain background. A zero-width or zero-height client area, as when minimized,
    ''' makes the LinearGradientBrush constructor throw. The empty Catch then leaves the background
    ''' unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim Gradient As System.Drawing.Drawing2D.LinearGradientBrush = Nothing
        Try
            Gradient = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
                      BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Gradient, ClientRectangle)
        Catch
        Finally
            ' The Finally block releases the GDI brush whether or not painting succeeded. Gradient
            ' stays Nothing when the constructor threw, hence the check.
            If Not (Gradient Is Nothing) Then Gradient.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a full repaint is needed on every resize or the
    ''' old gradient would stay stretched over part of the form.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. Load throws if the file is missing, and a
    ''' missing configuration or Usuario node gives a null reference. Keys are the form name (value
    ''' "1" means maximized) and the form name plus Color1 or Color2.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = assem.Location()
        Dim directorio As String = ubicacion
        directorio = System.IO.Path.GetDirectoryName(ubicacion)
        Dim fileInfo As New System.IO.FileInfo(directorio + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(fileInfo.FullName)

        Dim config As Xml.XmlNode
        ' Each "add" entry is tested against all three keys independently. If a key appears more
        ' than once, the last matching entry wins.
        For Each config In doc("configuration")("Usuario")
            If config.Name = "add" Then
                If config.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If config.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If config.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    ' Color.FromName receives the string that ColorChanged stored from Color.Name,
                    ' so the saved and loaded formats match.
                    TopLeftColor.Color = Color.FromName(config.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If config.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(config.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Repeats the lookup in Configuraciones but writes instead of reads: "1" or "0" for the
    ''' maximized state and the stored color names. Only existing "add" entries are updated; a key
    ''' missing from the file is never created, so its setting is never saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = assem.Location()
        Dim directorio As String = ubicacion
        directorio = System.IO.Path.GetDirectoryName(ubicacion)
        Dim fileInfo As New System.IO.FileInfo(directorio + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(fileInfo.FullName)

        Dim config As Xml.XmlNode
        For Each config In doc("configuration")("Usuario")
            If config.Name = "add" Then
                If config.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        config.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        config.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If config.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    config.Attributes.GetNamedItem("value").Value = Color1
                End If
                If config.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    config.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file. An exception from Load or Save propagates out of this
        ' Closing handler.
        doc.Save(fileInfo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape (27) closes the form, which in turn runs
    ''' _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Resets all criteria: the range boxes, their description labels and condicion. TextBox4 and
    ''' TextBox3 are emptied here too, so after cmdLimpiar the default origin branch set by Texto is
    ''' gone until the form is reopened.
    ''' </summary>
    Private Sub Limpiar()

        condicion = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox3.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        Label8.Text = ""
        Label7.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label37.Text = ""
        Label38.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()

        ' After ResetText the dates are set explicitly: no start date and today as the end date. A
        ' fresh form therefore covers everything up to today.
        Fecha1.Text = ""
        Fecha2.Text = Now.ToShortDateString
        ' Checked by default, so titulo becomes 1 unless the user clears it.
        FlatCheckBox1.Checked = True

    End Sub

    ''' <summary>
    ''' Runs after Limpiar in _Load, so the default origin branch it writes into TextBox4/TextBox3
    ''' and Label8/Label7 is not wiped. ds1 and ds2 are created here as empty DataSets.
    ''' </summary>
    Private Sub Texto()
        ds1 = New DataSet("MONEDA")
        ds2 = New DataSet("MONEDA")
        Label4.Text = "Desde Sucursal Origen"
        Label3.Text = "Hasta Sucursal Origen"
        Label1.Text = "Desde Sucursal Destino"
        Label2.Text = "Hasta Sucursal Destino"
        Label9.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label39.Text = "Desde Proveedor"
        Label40.Text = "Hasta Proveedor"
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        'Botones
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el informe")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del informe")

        ' The Tag value is the key handed to Descripcion_Tabla. NUMSUCURSAL fills the box and
        ' DESSUCURSAL fills the label, and both origin boxes get the same branch, giving a
        ' one-branch origin range.
        TextBox4.Tag = 8
        TextBox4.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, EmpCodigo)
        Label8.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, EmpCodigo)

        TextBox3.Tag = 8
        TextBox3.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox3.Tag, EmpCodigo)
        Label7.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox3.Tag, EmpCodigo)

        ' Added with AddHandler rather than Handles. Texto runs once per Load, so only one Salir
        ' handler is attached.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters: AsignarEventos first, Limpiar clears, Texto then sets captions and defaults,
    ''' and Configuraciones last applies the saved window state and colors.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Limpiar()
        Texto()
        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' The report is only built when every range check passes. condicion is rebuilt on each click,
    ''' so edits made after an earlier run take effect.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoMonedaCotizacion()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to Fecha2 and '*' (42) shows Fecha1.Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then Fecha2.Focus()
        If Tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then cmdMostrar.Focus()
        If Tecla = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows walk a fixed ring: TextBox4, TextBox3, TextBox1, TextBox2, TextBox9,
    ''' TextBox10, TextBox18, TextBox19, Fecha1, Fecha2, then back to TextBox4. Setting Handled
    ''' stops the control's own arrow handling.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from Fecha2 wraps to TextBox4, the top of the ring.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Shows whatever Fecha1.Mensaje holds once the control has been validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Each call creates a new VerInformes window and report object, so repeated runs open separate
    ''' windows.
    ''' </summary>
    Private Sub infRangoMonedaCotizacion()
        Ver = New VerInformes
        reporte = New Reportes.infReposicionStockVendidos1
        If FlatCheckBox1.Checked Then
            titulo = 1
        Else
            titulo = 0
        End If

        ' The branch, product and supplier arguments are description labels (Label8/7, 13/14,
        ' 21/22, 37/38), not the codes. The code ranges reach the report only through condicion,
        ' while dates go both as strings and inside condicion.
        reporte.SetDataSource(informe.infReposicionStockVendidos(Fecha1.FechaCadena, Fecha2.FechaCadena, Label8.Text, Label7.Text, Label13.Text, Label14.Text, Label21.Text, Label22.Text, Label37.Text, Label38.Text, condicion, titulo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Checks the origin, destination, product and supplier pairs in turn, then the dates. The
    ''' first reversed pair shows a message, moves focus and returns False. A pair with one or both
    ''' sides empty is never rejected.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length <> 0 Then
            ' The boxes are compared as text, character by character, so "10" < "9" holds and "09"
            ' < "10" holds. Padding changes the outcome.
            If TextBox3.Text < TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox3.Focus()
                Return False
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If

        If TextBox18.Text.Length <> 0 And TextBox19.Text.Length <> 0 Then
            If TextBox19.Text < TextBox18.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox19.Focus()
                Return False
            End If
        End If

        ' Dates are compared as dates through FechaDate, and only when both FechaCadena strings
        ' are non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL string literal. For example,
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' For each pair it adds both bounds when both sides are filled, one bound when only one side
    ''' is filled, and nothing when both are empty. Values are trimmed and quoted with Comillas.
    ''' Aliases SO, S, P, PR and T must match the query that receives condicion.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        'sucursal origen 
        If TextBox4.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            ' Example: TextBox4 = "001" and TextBox3 = "005" give " AND SO.NUMSUCURSAL >= '001'
            ' AND SO.NUMSUCURSAL <= '005' ". Bounds compare as strings, the same way as in
            ' Validaciones.
            condicion = condicion & " AND SO.NUMSUCURSAL >= '" & Comillas(TextBox4.Text.Trim) & "' AND SO.NUMSUCURSAL <= '" & Comillas(TextBox3.Text.Trim) & "' "
        Else

            If TextBox4.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length = 0 Then
                condicion = condicion & "AND SO.NUMSUCURSAL >= '" & Comillas(TextBox4.Text.Trim) & "' "
            End If
            If TextBox4.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length <> 0 Then
                condicion = condicion & "AND SO.NUMSUCURSAL <= '" & Comillas(TextBox3.Text.Trim) & "' "
            End If
        End If

        'sucursal destino
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion & " AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text.Trim) & "' "
        Else

            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condicion = condicion & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text.Trim) & "' "
            End If
        End If
        'cod pro

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            ' Products are filtered by CODIGOBARRA, the same column the '*' lookup puts into
            ' TextBox9 and TextBox10.
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(TextBox9.Text.Trim) & "' AND P.CODIGOBARRA <= '" & Comillas(TextBox10.Text.Trim) & "' "
        Else

            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(TextBox9.Text.Trim) & "' "
            End If
            If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condicion = condicion & "AND P.CODIGOBARRA <= '" & Comillas(TextBox10.Text.Trim) & "' "
            End If
        End If

        'proveedor 
        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & Comillas(TextBox18.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & Comillas(TextBox19.Text.Trim) & "' "
        Else

            If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length = 0 Then
                condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & Comillas(TextBox18.Text.Trim) & "' "
            End If
            If TextBox18.Text.Trim.Length = 0 And TextBox19.Text.Trim.Length <> 0 Then
                condicion = condicion & "AND PR.NUMPROVEEDOR <= '" & Comillas(TextBox19.Text.Trim) & "' "
            End If
        End If

        'fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Both bounds are inclusive. FechaCadena is inserted as it stands and converted by
            ' CAST, without passing through Comillas.
            condicion = condicion & "AND T.FECHATRANSFERENCIA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND T.FECHATRANSFERENCIA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        Else

            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                condicion = condicion & "AND T.FECHATRANSFERENCIA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                condicion = condicion & "AND T.FECHATRANSFERENCIA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            End If
        End If


    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Up goes back to TextBox3 (the origin "to" box) and Down goes to TextBox2, following the ring
    ''' described at Fecha1_KeyDown.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Every range box follows this pattern. A key is dropped unless found in StringCadena. Enter
    ''' moves to the next box. '*' opens Buscar_Tabla and copies its key, number and description
    ''' into Tag, Text and the paired label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent. Tecla = 0 then makes the last line set
        ' Handled, so the key never reaches the box.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox2.Focus()
            If Tecla = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                ' The three Campo_*_tablas values are copied only when Campo_clave_tablas is not
                ' "0". Otherwise the box keeps its previous content.
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label13.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        ' Tecla = 0 covers both rejected keys and the '*' that triggered the lookup, so neither is
        ' typed into the box.
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Calls funcion.descripcion_rango with the box, Label13 and the branch columns, and shows its
    ''' result through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label13, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox9.Focus()
            If Tecla = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label14.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label14, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The '*' test sits outside the Else here, but a rejected key already set Tecla to 0, so the
    ''' lookup still opens only when '*' passes the StringCadena filter.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox10.Focus()
        End If
        If Tecla = 42 Then
            ' The product lookup adds the original code and the entry date (CONVERT style 103) as
            ' extra columns.
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", , , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            ' Compared with the number 0 here, unlike the string "0" used in the branch boxes.
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas

                Label21.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Resolves the product description from CODIGOBARRA in PRODUCTOS into Label21.
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox18.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox18.Focus()
        End If
        If Tecla = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", , , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas

                Label22.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label22, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox19.Focus()
        End If
        If Tecla = 42 Then
            ' The supplier lookup shows name then surname and passes the "CODEMPRESA=" argument.
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(LTRIM(NOMBRE)) + ' ' + RTRIM(LTRIM(APELLIDO))", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedores", "CODEMPRESA=")
            If Campo_clave_tablas <> 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label37.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        ' The description expression here is surname, comma, name, which differs from the
        ' name-space-surname text the lookup puts into Label37.
        Mensaje(funcion.descripcion_rango(TextBox18, Label37, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter from the last supplier box moves to Fecha1, continuing the same order as the Down
    ''' arrow.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then Fecha1.Focus()
        End If
        If Tecla = 42 Then
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(LTRIM(NOMBRE)) + ' ' + RTRIM(LTRIM(APELLIDO))", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedores", "CODEMPRESA=")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label38.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.descripcion_rango(TextBox19, Label38, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Up from TextBox4 wraps to Fecha2, the bottom of the ring.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Fills Label8, the same label Texto sets for the default origin branch. Enter moves to
    ''' TextBox3.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox3.Focus()
            If Tecla = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Campo_clave_tablas <> "0" Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas

                    Label8.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Fills Label7. Enter leaves the origin pair for TextBox1, the first destination box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox1.Focus()
            If Tecla = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Campo_clave_tablas <> "0" Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas

                    Label7.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Shows through Mensaje the result of the branch lookup for TextBox3 and Label7.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
End Class
End Namespace
