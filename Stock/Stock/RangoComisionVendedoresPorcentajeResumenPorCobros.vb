' Filter dialog for a salesperson commission report. The user enters a seller-number range, a
' date, a report currency with its exchange rate and, for level-1 users, a day count, then Mostrar
' builds SQL filter fragments and calls one report routine. The form's Tag picks the mode: 0 gives
' the commission-by-collections report, and any other value gives the listing variant with three
' radio-button choices. Load styles the controls and hooks Escape-to-close, resets the fields,
' sets captions, restores window state and gradient colours from an XML file beside the assembly,
' then loads the currency's decimals and rate. Closing writes that state back to the file. Lookups
' exchange results with the search dialogs through module-level values such as campo_clave_tablas.
Option Compare Text
Option Explicit On 

Imports Funcion
Imports SentInformes

Namespace stock
Partial Public Class RangoComisionVendedoresPorcentajeResumenPorCobros
    Inherits System.Windows.Forms.Form

    Dim SentInformes As New SentInformes.Informes
    ReadOnly sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL fragment rebuilt by ArmarCondicion on every Mostrar click. It starts with WHERE in Tag 0
    ''' mode and with AND otherwise, and it is empty when no seller bound applies.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Same seller bounds as condiciones, but this one always starts with AND, so it can be
    ''' appended to a query that already has a WHERE.
    ''' </summary>
    Dim condicionVendedor As String = ""
    Dim recalcostopromedio As Boolean
    ''' <summary>
    ''' Raw DECIMALES value of the selected currency, set by DecimalMoneda.
    ''' </summary>
    Dim decimales As Integer
    ''' <summary>
    ''' Decimal places derived from decimales: 0 when the currency has none, otherwise
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Reader shared with cargarcombobox5, which opens and closes it within one call.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Color names that Closing writes back to ElriVo.xml; they are set only in ColorChanged.
    ''' </summary>
    Dim Color1 As String
    ''' <summary>
    ''' Like Color1, this stays Nothing until a colour changes during the session.
    ''' </summary>
    Dim Color2 As String
    Dim mostrar As Boolean = True

    ''' <summary>
    ''' Handles both colour pickers. Refresh repaints the gradient at once, and the names are kept
    ''' for the Closing handler to persist.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString()
        Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right one. The base method is never called, so the default background is not drawn.
    ''' Painting errors are swallowed, for example a zero-size client rectangle while minimised,
    ''' which the brush constructor rejects. Finally disposes the brush on every path.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As Drawing.Brush = Nothing
        Try
            brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, _
               Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans ClientRectangle, so the whole form must repaint when its size changes.
    ''' Otherwise only newly exposed strips would be drawn.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads window state and gradient colours from ElriVo.xml in the folder of the executing
    ''' assembly. A missing file, a missing configuration/Usuario node, or an "add" node without key
    ''' or value attributes throws here.
    ''' </summary>
    Sub Configuraciones()
        Dim myAssembly As Reflection.Assembly
        Dim location As String
        Dim Path As String

        myAssembly = Reflection.Assembly.GetExecutingAssembly()
        location = myAssembly.Location
        Path = location
        ' The file is looked up in the directory of the executing assembly, not the current
        ' working directory.
        Path = System.IO.Path.GetDirectoryName(location)

        Dim archivo_configuracion As New System.IO.FileInfo(Path & "\ElriVo.xml")
        Dim documento As New System.Xml.XmlDocument
        Dim n1 As System.Xml.XmlNode
        ' Load the XML Document 
        documento.Load(archivo_configuracion.FullName)
        ' Walks the children of configuration/Usuario and ignores every node not named "add".
        For Each n1 In documento("configuration")("Usuario")
            If n1.Name = "add" Then
                ' Option Compare Text makes these = comparisons case-insensitive, so the key's
                ' casing in the file does not matter.
                If n1.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobros" Then
                    ' Any value other than "1", including "0" or an empty string, gives a normal
                    ' window.
                    If n1.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If n1.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobrosColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(n1.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If n1.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobrosColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(n1.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the window state back into the same ElriVo.xml. Only keys already present in the
    ''' file are updated; no new entries are added.
    ''' </summary>
    Private Sub RangoComisionVendedoresPorcentajeResumenPorCobros_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As Reflection.Assembly
        Dim location As String
        Dim path As String

        myAssembly = Reflection.Assembly.GetExecutingAssembly()
        location = myAssembly.Location
        path = location
        path = System.IO.Path.GetDirectoryName(location)

        Dim archivo_configuracion As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim documento As New System.Xml.XmlDocument
        Dim n1 As System.Xml.XmlNode
        ' Load the XML Document 
        documento.Load(archivo_configuracion.FullName)
        ' Same traversal as Configuraciones, but it writes values instead of reading them, then
        ' saves the whole document over the file.
        For Each n1 In documento("configuration")("Usuario")
            If n1.Name = "add" Then
                If n1.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobros" Then
                    ' A minimised form is stored as "0", so on the next load it opens in the
                    ' normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        n1.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n1.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If n1.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobrosColor1" Then
                    n1.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n1.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobrosColor2" Then
                    n1.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save the document to a file. White space is
        ' preserved (no white space).
        documento.Save(archivo_configuracion.FullName)
    End Sub

    ''' <summary>
    ''' Styles and hooks only the direct children of elControl; it does not recurse. That is why
    ''' Load calls it again for each group box. Controls are matched by runtime type name, so a
    ''' control whose class is named differently gets no font or colour but still gets the Escape
    ''' handler. Each font size is the matching global TAMANO value plus 0.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        ' This local instance shadows the form's sentFuncion field inside this method.
        Dim sentFuncion As New Funcion.Funcion
        Dim fuente1, fuente2, fuente3, fuente4 As Single

        fuente1 = TAMANO1 + 0.25
        fuente2 = TAMANO2 + 0.25
        fuente3 = TAMANO3 + 0.25
        fuente4 = TAMANO4 + 0.25

        For Each c As Control In elControl.Controls

            If c.GetType.Name = "TextBox" _
            Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The ColorRed, ColorGreen and ColorBlue helpers split one CONCOLOR setting into
                ' the three components FromArgb needs.
                c.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", fuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

            ' Every child gets the Escape handler, including group boxes reached from the form's
            ' own pass.
            AddHandler c.KeyPress, AddressOf Salir

        Next
    End Sub

    ''' <summary>
    ''' Escape's character code (27) equals the Keys.Escape value, so comparing the typed
    ''' character's code with the enum detects it.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case CShort(Asc(e.KeyChar))
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' "0" works as the no-message value: the validation handlers pass helper results straight in,
    ''' and only other strings pop up the auto-hiding, fading notice.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Tags go back to "0", meaning no seller chosen, and the day count returns to its default of
    ''' 90. The currency list must be reloaded before MonedaCotizacion because that call reads
    ''' ComboBox5.Tag and TextBox13's date.
    ''' </summary>
    Sub Limpiar()
        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"
        Me.TextBox2.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox10.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.TextBox13.Text = ""
        Me.TxtMoneda2.Text = "90"
        Me.Label3.Text = ""
        Me.Label6.Text = ""
        Me.Label11.Text = ""
        Me.Label14.Text = ""
        Me.ComboBox5.Items.Clear()
        Me.cargarcombobox5()
        Me.ComboBox5.Enabled = True
        ' Clears the module-level lookup result so a stale code from an earlier search is not
        ' reused.
        campo_clave_tablas = 0
        ' The quote date defaults to today, and the rate is then fetched for that date.
        Me.TextBox13.Text = funFecha()
        MonedaCotizacion()
        Me.CheckBox2.Visible = False
        ' The day-count field is shown only to level-1 users, and even then it stays read-only
        ' until unlocked through TxtMoneda2_Click.
        If UsuNivel <> 1 Then
            Me.Label1.Visible = False
            Me.Label2.Visible = False
            Me.TxtMoneda2.Visible = False
        Else
            Me.TxtMoneda2.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips, then switches the layout to the listing variant when the form's
    ''' Tag is non-zero.
    ''' </summary>
    Sub texto()
        Me.Label7.Text = "Desde Fecha"
        Me.Label10.Text = "Hasta Fecha"
        Me.Label21.Text = "Desde Vendedor"
        Me.Label27.Text = "Hasta Vendedor"
        Me.Label30.Text = "Moneda"
        Me.Label29.Text = "Cotización"
        Me.CheckBox3.Text = "Listar Todos"
        Me.GroupBox3.Text = "Moneda del informe"

        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Me.cmdMostrar.Text = "&Mostrar"
        Me.Tool.SetToolTip(Me.cmdMostrar, "Visualizar Informe")
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        Me.CheckBox1.Visible = False
        ' Tag is an Object compared late-bound. An unset Tag (Nothing) compares equal to 0, so a
        ' form shown without a Tag stays in the commission-by-collections mode.
        If Me.Tag <> 0 Then
            Me.CheckBox1.Visible = True
            Me.CheckBox3.Visible = False
            Me.Label1.Visible = False
            Me.Label2.Visible = False
            Me.TxtMoneda2.Visible = False
            ' The listing variant offers report types through GroupBox4's radio buttons, with the
            ' first preselected, and hides GroupBox1.
            Me.GroupBox4.Visible = True
            Me.RadioButton1.Checked = True
            Me.GroupBox1.Visible = False
            Me.Text = "Listados de Comisiones"
        End If
    End Sub

    ''' <summary>
    ''' Fills the currency combo with every DESMONEDA. The row whose PRIORIDAD is 1 is selected and
    ''' its CODMONEDA goes into Tag. With no such row, index 0 is selected and Tag keeps "0"; with
    ''' several, the last one wins.
    ''' </summary>
    Private Sub cargarcombobox5()
        Me.dr = sentFuncion.lista_moneda(EmpCodigo)
        Me.ComboBox5.Tag = "0"
        Dim indice As Integer = 0
        While dr.Read
            Dim pos As Integer = Me.ComboBox5.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                Me.ComboBox5.Tag = dr("CODMONEDA")
                indice = pos
            End If
        End While
        dr.Close()
        ' After Items.Clear the selection is -1, so setting the index raises SelectedIndexChanged,
        ' which recomputes Tag from the text and reloads decimals and rate.
        Me.ComboBox5.SelectedIndex = indice
    End Sub

    ''' <summary>
    ''' Builds today's date as a two-digit day, a two-digit month and a four-digit year joined by
    ''' slashes, independent of the culture's short-date pattern.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        Return Fecha
    End Function

    ''' <summary>
    ''' Fetches the rate for the currency in ComboBox5.Tag on the date in TextBox13 and places the
    ''' Cotizacion1Venta column of the returned table in TxtMoneda1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim ds_temporal As New DataSet

        Try
            ds_temporal = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(Me.ComboBox5.Tag), Me.TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds_temporal, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            ' CDec throws when the text is empty or not numeric, which sends control to the Catch.
            Dim importeprueba As Decimal = CDec(TxtMoneda1.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Runs whatever happened above, so an empty rate field always brings up the
            ' missing-rate notice, even after an error box.
            If Me.TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox13.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Styling runs first, Limpiar loads currencies and a first rate, and texto
    ''' applies the Tag mode, so Tag must be set before the form is shown. The saved window state
    ''' and colours come next, then decimals and rate are loaded again for the final selected
    ''' currency.
    ''' </summary>
    Private Sub RangoComisionVendedoresPorcentajeResumenPorCobros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        AsignarEventos(Me.GroupBox1)
        AsignarEventos(Me.GroupBox2)
        AsignarEventos(Me.GroupBox3)
        Limpiar()
        texto()
        Configuraciones()
        DecimalMoneda()
        MonedaCotizacion()
        TextBox7.Focus()
    End Sub

    ''' <summary>
    ''' Publishes the table and column names in module-level variables for the BuscarCodigo dialog,
    ''' then shows it modally. Only an OK result sets campo_clave_tablas; a cancel leaves it 0. The
    ''' dialog is disposed after its result is read.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim obj As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        obj.Text = nombre_tabla
        obj.ShowDialog()

        If obj.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = obj.ResultadoBusqueda
            campo_clave_tablas = resultado.CodBuscar

        End If
        obj.Dispose()

    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Filters are rebuilt first so the report uses the current text boxes. In listing mode,
    ''' RadioButton3 and the case with no radio checked both produce the detail report.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        If Me.Tag = 0 Then
            InformeComisionCobros()
        Else
            If Me.RadioButton1.Checked = True Then
                InformeComisionResumenGral()
            ElseIf Me.RadioButton2.Checked = True Then
                InformeComisionResumenFp()
            ElseIf Me.RadioButton3.Checked = True Then
                InformeComisionDetalle()
            Else
                InformeComisionDetalle()
            End If
        End If
    End Sub

    Private Sub ArmarCondicion()
        Dim desde As String = Me.TextBox7.Text.Trim.Replace("'", "''")
        Dim hasta As String = Me.TextBox10.Text.Trim.Replace("'", "''")
        condiciones = ""
        condicionVendedor = ""
        If Me.Tag = 0 Then
            If Me.CheckBox3.Checked = False Then
                If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
                    condiciones = " WHERE VN.NUMVENDEDOR >= '" & desde & "' AND VN.NUMVENDEDOR <= '" & hasta & "' "
                    condicionVendedor = " AND VN.NUMVENDEDOR >= '" & desde & "' AND VN.NUMVENDEDOR <= '" & hasta & "' "
                End If
                If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length = 0 Then
                    condiciones = " WHERE VN.NUMVENDEDOR >= '" & desde & "' "
                    condicionVendedor = " AND VN.NUMVENDEDOR >= '" & desde & "' "
                End If
                If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
                    condiciones = " WHERE VN.NUMVENDEDOR <= '" & hasta & "' "
                    condicionVendedor = " AND VN.NUMVENDEDOR <= '" & hasta & "' "
                End If
            End If
        Else
            If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
                condiciones = " AND VN.NUMVENDEDOR >= '" & desde & "' AND VN.NUMVENDEDOR <= '" & hasta & "' "

                condicionVendedor = " AND VN.NUMVENDEDOR >= '" & desde & "' AND VN.NUMVENDEDOR <= '" & hasta & "' "
            End If
            If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length = 0 Then
                condiciones = " AND VN.NUMVENDEDOR >= '" & desde & "' "

                condicionVendedor = " AND VN.NUMVENDEDOR >= '" & desde & "' "
            End If
            If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
                condiciones = " AND VN.NUMVENDEDOR <= '" & hasta & "' "

                condicionVendedor = " AND VN.NUMVENDEDOR <= '" & hasta & "' "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts slashes, digits, Backspace, Enter, space and '*'; every other key is swallowed. When
    ''' a digit is typed at length 2 or 5, a slash is appended first, so typing 0,5,0,3 shows 05/03.
    ''' '*' fills in today's date, and Enter moves to TextBox13.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Pulsacion As Object

        Pulsacion = "/0123456789" & ControlChars.Back & ControlChars.Cr & " *"
        If InStr(Pulsacion, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (Me.TextBox2.Text.Length = 2 Or Me.TextBox2.Text.Length = 5) Then
                Me.TextBox2.AppendText("/")
            End If
            If KeyAscii = 13 Then
                Me.TextBox13.Focus()
            End If
            If KeyAscii = 42 Then
                Me.TextBox2.Text = funFecha()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same date mask as TextBox2 but without space or '*'. Enter jumps to the Mostrar button.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Pulsacion As Object

        Pulsacion = "/0123456789" & ControlChars.Back & ControlChars.Cr
        If InStr(Pulsacion, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (Me.TextBox13.Text.Length = 2 Or Me.TextBox13.Text.Length = 5) Then
                Me.TextBox13.AppendText("/")
            End If
            If KeyAscii = 13 Then
                Me.cmdMostrar.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Key codes 38 and 40 are Up and Down. Together these handlers chain focus TextBox7,
    ''' TextBox10, TextBox2, TextBox13.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38 : Me.TextBox10.Focus()
            Case 40 : Me.TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case 38 : Me.TextBox2.Focus()
            Case 40
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 38
            Case 40 : Me.TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case 38 : Me.TextBox7.Focus()
            Case 40 : Me.TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Validated fires after focus has already left, so the Focus calls pull the user back. CDate
    ''' parses with the current culture, and the box is rewritten in that culture's date format. A
    ''' later To date is checked only when it is filled in.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Me.TextBox2.Text.Length <> 0 Then
            Try
                Me.TextBox2.Text = CDate(Me.TextBox2.Text)
                If Me.TextBox13.Text.Trim.Length <> 0 Then
                    If CDate(Me.TextBox13.Text) < CDate(Me.TextBox2.Text) Then
                        Me.Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                        Me.TextBox2.Focus()
                    End If
                End If
            Catch ex As Exception
                Me.Mensaje("Por favor ingrese una fecha válida")
                TextBox2.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Mirror of TextBox2_Validated: the same normalisation, and it rejects a To date earlier than
    ''' the From date.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If Me.TextBox13.Text.Length <> 0 Then
            Try
                Me.TextBox13.Text = CDate(Me.TextBox13.Text)
                If Me.TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(Me.TextBox2.Text) > CDate(Me.TextBox13.Text) Then
                        Me.Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        Me.TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Me.Mensaje("Por favor ingrese una fecha válida")
                Me.TextBox13.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The seller description goes into Label6 and each helper's returned string goes to Mensaje,
    ''' so only results other than "0" pop up. The range check runs against both bounds every time.
    ''' Clearing the box clears the label but leaves the Tag as it was.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If Me.TextBox7.Text.Length <> 0 Then
            Me.Mensaje(Me.sentFuncion.descripcion_rango(Me.TextBox7, Me.Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Me.Mensaje(Me.sentFuncion.codigo_rango(Me.TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Me.Mensaje(Me.sentFuncion.validacion_rango_informe(Me.TextBox7, Me.TextBox10))
        Else
            Me.Label6.Text = ""
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If Me.TextBox10.Text.Length <> 0 Then
            Me.Mensaje(Me.sentFuncion.descripcion_rango(Me.TextBox10, Me.Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Me.Mensaje(Me.sentFuncion.codigo_rango(Me.TextBox10, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Me.Mensaje(Me.sentFuncion.validacion_rango_informe(Me.TextBox7, Me.TextBox10))
        Else
            Me.Label14.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38
            Case 40
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox10. '*' opens the seller search; a non-zero result fills the Tag,
    ''' number and description from the module-level lookup values. The '*' itself is never typed
    ''' into the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                Me.TextBox7.Tag = campo_clave_tablas
                Me.TextBox7.Text = campo_numero_tablas
                Me.Label6.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox7_KeyPress for the upper bound. Enter continues to the From date box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                Me.TextBox10.Tag = campo_clave_tablas
                Me.TextBox10.Text = campo_numero_tablas
                Me.Label14.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Maps the chosen description back to its code, then reloads decimals and rate in that order,
    ''' because both read ComboBox5.Tag. An empty selection text skips everything.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If Me.ComboBox5.Text.Trim.Length <> 0 Then
            Me.ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", Me.ComboBox5.Text, EmpCodigo, True)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Only zero versus non-zero matters. A currency with DECIMALES 2 or 4 gets CANDECIMALESIMPORTE
    ''' either way.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.ComboBox5.Tag, EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Only level-1 users can unlock the day count, and only while it is read-only. AccesoModificar
    ''' must set its Tag to True for the permission step to run, with the user code taken from its
    ''' TextBox2.Tag. The throwaway buttons and text box fill the permission call's parameters that
    ''' this form has no counterpart for. The Using block disposes the dialog on every path.
    ''' </summary>
    Private Sub TxtMoneda2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Click
        If UsuNivel = 1 Then
            If TxtMoneda2.ReadOnly = True Then
                'se llama al CL para comprobar pass de mofificacion
                Using obj As New AccesoModificar
                obj.ShowDialog()
                If obj.Tag = True Then
                    'permitir modificar
                    Dim codusuario As Long = obj.TextBox2.Tag
                    Dim acc As New Button
                    Dim acc1 As New Button
                    Dim acc2 As New Button
                    Dim acc3 As New Button
                    Dim control As New TextBox
                    Dim permiso As Boolean = sentFuncion.Otorgarpermisos_sin_AlgunControl("RangoDiasComision", NumSistemas, codusuario, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", acc, acc1, acc2, acc3, Me.TxtMoneda2, control, Me.Label1, Me.Label2, EmpCodigo)
                    If permiso = False Then
                    End If
                    CheckBox2.Visible = True
                Else
                    'else cartel de error
                    MsgBox("Clave incorrecta." & vbCrLf & "No puede modificar la cantidad de días.", 16, "Control de Modificación")
                End If
                End Using
            End If
        Else
            Me.Mensaje("No tiene el nivel requerido para utilizar este campo.")
        End If
    End Sub

    ''' <summary>
    ''' Only characters found in the shared StringCadena set are accepted. Enter moves to Mostrar.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdMostrar.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the To date box and Down goes to Mostrar, which ends the focus chain.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case 38 : Me.TextBox13.Focus()
            Case 40 : Me.cmdMostrar.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub
End Class
End Namespace
