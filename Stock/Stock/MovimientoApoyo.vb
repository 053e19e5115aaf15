' Collects the filter criteria for the InfMovimientoApoyo report and opens the report in a
' VerInformes window. The criteria are branch, product, date, supplier, vendor and donation
' ranges, plus a currency, its rate and two radio-button filters. Code boxes accept only
' characters found in StringCadena. '*' opens a Buscar_Tabla search, Enter and the arrow keys move
' focus in a fixed order, and Validated handlers fill the matching description labels. cmdMostrar
' runs Validaciones, then ArmarCondicion builds the SQL fragment in condiciones, then
' MovimientoAjustes passes it with the captions to informe.InfMovimientoApoyo. On load the form
' clears itself, loads the default currency and its rate for the end date, and reads window state
' and gradient colours from ElriVo.xml, which it writes back on closing.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Namespace Stock
Partial Public Class MovimientoApoyo
    ''' <summary>
    ''' SQL fragment rebuilt from scratch by ArmarCondicion on each click of cmdMostrar and read
    ''' only by MovimientoAjustes, so the two must run in that order.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count passed to the report, set by DecimalMoneda from the selected currency's
    ''' DECIMALES column; it stays 0 until a currency has been loaded.
    ''' </summary>
    Dim canDecimales As Integer
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Both colour pickers share this handler, and the refresh makes OnPaintBackground rebuild the
    ''' gradient from the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
    ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, _
    BottomRightColor.ColorChanged

        'Fuerza el redibujado de la aplicación
        Me.Refresh()
        ' Color1 and Color2 are assigned only here, and _Closing writes them back. A known
        ' colour's Name, such as "Control", or a custom colour's hex ARGB Name, is what
        ' Configuraciones reads back with AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' instead of the plain background, without calling the base implementation.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' Any failure while building or filling the brush is swallowed, so painting never
            ' raises; for example, LinearGradientBrush throws on a zero-width rectangle such as a
            ' minimised window's client area, and the background is then simply left unpainted.
            Try
                'Definir el gradiente
                b = New System.Drawing.Drawing2D _
                .LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                'Rellenar el fondo del formulario
                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            Catch

            End Try
        Finally
            ' The brush wraps a GDI+ object, so it is disposed on every paint, even when creation
            ' or filling failed part-way.
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize has to repaint the whole form or the
    ''' old gradient would stay stretched over the new area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, the add elements
    ''' keyed by the form name hold the window state and the two colours. For example, key
    ''' "MovimientoApoyo" with value "1" opens the window maximised, and "MovimientoApoyoColor1"
    ''' holds the top-left colour.
    ''' </summary>
    Private Sub Configuraciones()
        Dim archivo As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim Path_archivo As String = archivo.Location
        Dim fildir As String
        Dim filxml As FileInfo
        Dim rdrCategory As XmlNode

        fildir = Path_archivo
        ' The settings file is looked up beside the executing assembly, not in the working
        ' directory, and Load throws if it is absent.
        fildir = System.IO.Path.GetDirectoryName(Path_archivo)
        filxml = New FileInfo(fildir + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(filxml.FullName)

        ' Only direct children of configuration/Usuario are scanned, and if either element is
        ' missing the indexer returns Nothing and the loop fails.
        For Each rdrCategory In doc("configuration")("Usuario")
            If rdrCategory.Name = "add" Then
                ' Each add element is tested against all three keys, so the order of entries in
                ' the file does not matter, and a duplicate key simply lets the later entry win.
                If rdrCategory.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If rdrCategory.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The colour keys are the form's Name with a "Color1" or "Color2" suffix, so
                ' renaming the form changes which entries are read and written.
                If rdrCategory.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(rdrCategory.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If rdrCategory.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(rdrCategory.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites ElriVo.xml on closing with the current window state and the last picked colours,
    ''' using the same key scheme as Configuraciones.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim archivo As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim Path_archivo As String = archivo.Location
        Dim fildir As String
        Dim filxml As FileInfo
        Dim rdrCategory As XmlNode

        fildir = Path_archivo
        fildir = System.IO.Path.GetDirectoryName(Path_archivo)
        filxml = New FileInfo(fildir + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(filxml.FullName)

        ' Only add entries that already exist are updated; a key missing from the file is never
        ' created, so that setting is simply not saved.
        For Each rdrCategory In doc("configuration")("Usuario")
            If rdrCategory.Name = "add" Then
                ' Any state other than Maximized, including Minimized, is stored as "0" and so
                ' reopens as Normal.
                If rdrCategory.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        rdrCategory.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        rdrCategory.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If rdrCategory.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    rdrCategory.Attributes.GetNamedItem("value").Value = Color1
                End If
                If rdrCategory.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    rdrCategory.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved back to the same path, so other entries under Usuario keep
        ' their values.
        doc.Save(filxml.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto; character 27 is Escape, which closes the form and
    ''' so triggers _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every criterion to its starting state, used both at load and by cmdLimpiar.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label9.Text = ""
        Label13.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Label19.Text = ""
        Label31.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label20.Text = ""
        ' ResetText on the date controls runs after their Text was blanked, so both steps apply
        ' before Fecha2 is given a date again.
        Fecha1.ResetText()
        Fecha2.ResetText()
        FlatCheckBox1.Checked = True
        FlatRadioButton6.Checked = True
        FlatRadioButton3.Checked = True
        ' Fecha2 must hold today's date before MonedaPredeterminada runs, because MonedaCotizacion
        ' looks up the rate for Fecha2.FechaCadena.
        Fecha2.Text = Microsoft.VisualBasic.Now.ToShortDateString
        ' Clears the shared search result so a stale key from an earlier search cannot be picked
        ' up by a later handler.
        Campo_clave_tablas = 0
        ' Refills TextBox19, Label12 and TxtMoneda1 with the default currency and its rate, which
        ' is why those boxes are not blanked above.
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips, and attaches Salir; each call adds the handler again, so it
    ''' is meant to run once per form.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        Label20.Text = "*Vales Utilizados en Caja"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Texto runs after Limpiar so Label20, which Limpiar blanks, gets its caption back;
    ''' Configuraciones runs last so the saved window state and colours are applied over the
    ''' defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Every code box follows this pattern: a character not found in StringCadena is swallowed,
    ''' Enter moves to the next box, and '*' opens a lookup whose result fills the box, its Tag and
    ''' its description label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is absent, and KeyAscii = 0 is the marker tested at
        ' the end to set e.Handled, which stops the character reaching the box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        ' '*' (42) gets here only when StringCadena contains it, since otherwise KeyAscii was
        ' already zeroed above.
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL",
                                  "NUMSUCURSAL", "Buscar Sucursal")
            ' Campo_clave_tablas is 0 when the search ends without a pick, and then the box keeps
            ' its previous value.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' The '*' itself is always swallowed, so it never appears in the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1 for the upper branch bound; Enter moves on to the first product
    ''' box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL",
                                  "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower product bound; the lookup shows barcode, original code and entry date columns.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The extra fragment limits the search to active products whose ACTUALIZARSTOCK is 0
            ' or whose CODLINEA is 2.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO",
                                 "CODIGOBARRA", "Buscar Productos", " PRODUCTOACTIVO = 1 and (ACTUALIZARSTOCK = 0 OR CODLINEA = 2) AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper product bound, same search as TextBox7; Enter moves to the first date.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO",
                                 "CODIGOBARRA", "Buscar Productos", " PRODUCTOACTIVO = 1 and (ACTUALIZARSTOCK = 0 OR CODLINEA = 2) AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date boxes apply no character filter and do not set e.Handled, so every key, '*'
    ''' included, still reaches the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        ' '*' here shows the control's own Mensaje text instead of opening a search.
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter from the upper date moves to the currency box, continuing the Enter order.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Currency code box; a pick from the search updates TextBox19 and Label12, while the rate and
    ''' decimals are refreshed only when the box is validated.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA",
                                 "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The rate box filters characters like the others but has no '*' search; Enter moves to the
    ''' first supplier box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk a cycle: TextBox1, TextBox2, TextBox7, TextBox8, Fecha1, Fecha2, TextBox19,
    ''' TxtMoneda1, then back to TextBox1; Handled keeps the key from reaching the box.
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
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the rate wraps to TextBox1, while Enter in the same box goes to TextBox3, so the
    ''' arrow cycle and the Enter order differ here.
    ''' </summary>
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
    ''' Nothing runs unless every check passes; condiciones is rebuilt just before the report so it
    ''' always matches what is on screen.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            MovimientoAjustes()
        End If
    End Sub
    ''' <summary>
    ''' Builds the report from the current criteria and shows it in a new viewer window.
    ''' </summary>
    Public Sub MovimientoAjustes()
        Dim Todaspag As Byte
        Dim orden As Byte
        ' Todaspag turns the check box into the 1 or 0 flag that the report call expects.
        If FlatCheckBox1.Checked = True Then Todaspag = 1 Else Todaspag = 0

        ' A new viewer and report object are created on every call, and Show is not modal, so
        ' several reports can be open side by side.
        Ver = New VerInformes
        reporte = New Reportes.infMovimientoApoyo
        ' The currency goes by its key in TextBox19.Tag, while branch, product, vendor and
        ' currency descriptions go as label text, and the dates go as FechaCadena strings.
        reporte.SetDataSource(informe.InfMovimientoApoyo(TextBox19.Tag, Label12.Text, TxtMoneda1.Text,
                                                        canDecimales, TextBox1.Text, Label18.Text,
                                                        TextBox2.Text, Label30.Text, TextBox7.Text,
                                                        Label21.Text, TextBox8.Text, Label33.Text,
                                                        Fecha1.FechaCadena, Fecha2.FechaCadena,
                                                        condiciones, Todaspag, orden, TextBox5.Text,
                                                        Label9.Text, TextBox6.Text, Label13.Text))
        ' The group tree is hidden, so the viewer shows only the report pages.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Doubles single quotes so a value stays inside its SQL literal; for example, O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Every fragment starts with AND, so condiciones only makes sense appended after an existing
    ''' condition, and an empty string means no extra filter.
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Reset first so clauses from an earlier click are not added twice.
        condiciones = ""
        ' Each range pair yields both bounds, only a lower bound, or only an upper bound, and
        ' nothing when both boxes are blank; for example, TextBox1 "001" with TextBox2 blank gives
        ' AND S.NUMSUCURSAL >= '001'.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" &
                EscaparSql(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" &
                EscaparSql(TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" &
                EscaparSql(TextBox1.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" &
                EscaparSql(TextBox2.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" &
                EscaparSql(TextBox7.Text.Trim) & "' AND P.CODIGOBARRA <= '" &
                EscaparSql(TextBox8.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" &
                EscaparSql(TextBox7.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" &
                EscaparSql(TextBox8.Text.Trim) & "' "
        End If
        ' Date bounds are cast to DATETIME from the controls' FechaCadena text, while the tests
        ' themselves look at the controls' Text.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones += "AND A.FECHA >= CAST('" + EscaparSql(Fecha1.FechaCadena) + "' AS DATETIME) AND A.FECHA <= CAST('" + EscaparSql(Fecha2.FechaCadena) + "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones += "AND A.FECHA >= CAST('" + EscaparSql(Fecha1.FechaCadena) + "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones += "AND A.FECHA <= CAST('" + EscaparSql(Fecha2.FechaCadena) + "' AS DATETIME) "
        End If

        ' Supplier, vendor and donation boxes test the untrimmed length and pass the untrimmed
        ' text, so a box holding only spaces still adds a clause.
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condiciones = condiciones & "AND PR.NUMPROVEEDOR >= '" &
                EscaparSql(TextBox3.Text) & "' AND PR.NUMPROVEEDOR <= '" &
                EscaparSql(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condiciones = condiciones & "AND PR.NUMPROVEEDOR >= '" &
                EscaparSql(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condiciones = condiciones & "AND PR.NUMPROVEEDOR <= '" &
                EscaparSql(TextBox4.Text) & "' "
        End If


        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" &
                EscaparSql(TextBox5.Text) & "' AND VE.NUMVENDEDOR <= '" &
                EscaparSql(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" &
                EscaparSql(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR <= '" &
                EscaparSql(TextBox6.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND D.NUMDONACION >= '" &
                EscaparSql(TextBox9.Text) & "' AND D.NUMDONACION <= '" &
                EscaparSql(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND D.NUMDONACION >= '" &
                EscaparSql(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND D.NUMDONACION <= '" &
                EscaparSql(TextBox10.Text) & "' "
        End If

        ' FlatRadioButton1 keeps rows linked to a sale and FlatRadioButton2 keeps rows without
        ' one; FlatRadioButton3, which Limpiar checks, adds no clause.
        If FlatRadioButton1.Checked = True Then
            condiciones += " AND A.CODVENTA IS NOT NULL "
        End If
        If FlatRadioButton2.Checked = True Then
            condiciones += " AND A.CODVENTA IS NULL "
        End If
        ' Keeps rows where the highest rounded price times the product's IVA coefficient exceeds
        ' TOTALAPOYO by more than 1; for example, price 100 times 1.1 gives 110, and with
        ' TOTALAPOYO 108 the difference of 2 qualifies.
        If FlatRadioButton4.Checked = True Then
            condiciones += " AND ( isnull((select MAX(ROUND(precioventa*I.COHEFICIENTE,0)) from precio PRE " _
                          & " INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = P.CODPRODUCTO " _
                          & " INNER JOIN IVA I ON PRO.CODIVA = I.CODIVA " _
                          & " WHERE PRE.CODPRODUCTO = P.CODPRODUCTO AND PRE.CODSUCURSAL = A.CODSUCURSAL),0) - A.TOTALAPOYO ) > 1 "
        End If
        ' The opposite test: a difference of 1 or less, which also matches every row with no price
        ' at this branch, since isnull turns the missing price into 0 and the difference goes
        ' negative; FlatRadioButton6 adds no clause.
        If FlatRadioButton5.Checked = True Then
            condiciones += " AND ( isnull((select MAX(ROUND(precioventa*I.COHEFICIENTE,0)) from precio PRE " _
                          & " INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = P.CODPRODUCTO " _
                          & " INNER JOIN IVA I ON PRO.CODIVA = I.CODIVA " _
                          & " WHERE PRE.CODPRODUCTO = P.CODPRODUCTO AND PRE.CODSUCURSAL = A.CODSUCURSAL),0) - A.TOTALAPOYO ) <= 1 "
        End If

    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message, focuses
    ''' the box to correct and returns False.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Compares the untrimmed text as strings, not as numbers; for example, "002" to "001"
            ' is rejected.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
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
        ' The date order is checked only when both dates are present; an open-ended range passes.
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
    ''' The lookup gets the box, its label, and the key column, table and description column to
    ''' match; the message it returns goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18,
                          "NUMSUCURSAL", "SUCURSAL",
                          "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30,
                        "NUMSUCURSAL", "SUCURSAL",
                        "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label21,
                       "CODIGOBARRA", "PRODUCTOS",
                       "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label33,
                  "CODIGOBARRA", "PRODUCTOS",
                  "DESPRODUCTO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Unlike the other Validated handlers, this one and the next carry no Handles clause, so they
    ''' run only if they are attached elsewhere.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' After validating the code, the currency-dependent values are refreshed for whatever the box
    ''' now holds.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA",
                "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        ' A cleared currency box falls back to the default currency and skips the two calls below,
        ' since MonedaPredeterminada makes them itself.
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
            Exit Sub
        End If
        ' DecimalMoneda runs first so the rate box's decimal count is already set when
        ' MonedaCotizacion writes the rate.
        DecimalMoneda()
        MonedaCotizacion()
    End Sub
    ''' <summary>
    ''' Loads the default currency into TextBox19, its Tag and Label12, then sets the decimals and
    ''' the rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtmoneda As New DataTable
            dtmoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA",
                                              "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' With no rows, Rows(0) throws and the Catch swallows it, leaving the currency box as
            ' it was.
            TextBox19.Tag = dtmoneda.Rows(0)("CODMONEDA")
            TextBox19.Text = dtmoneda.Rows(0)("NUMMONEDA")
            Label12.Text = dtmoneda.Rows(0)("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' The message depends only on whether the box ended blank, so it appears both when no
            ' default exists and when the lookup failed before filling it.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills TxtMoneda1 with the COTIZACION1VENTA rate of the selected currency for the Fecha2
    ''' date, using the first row returned.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dtcotizacion As New DataTable
            ' TextBox19.Tag must already hold the currency key and Fecha2 a date, which is why
            ' callers set both first.
            dtcotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dtcotizacion.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse keeps a blank box from being compared with 0; the message shows when no rate
            ' was found or the rate is zero, for example "0".
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sets two separate decimal counts: the rate box's display decimals from the company setting,
    ''' and canDecimales for the report from the currency itself.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' A currency whose DECIMALES column reads "0" reports with no decimals; any other value
        ' uses CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    ''' <summary>
    ''' Supplier bounds show surname and name joined as "Surname, Name" in the label.
    ''' </summary>
    Private Sub TextBoX3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label19,
                             "NUMPROVEEDOR", "PROVEEDOR",
                             "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label31,
                             "NUMPROVEEDOR", "PROVEEDOR",
                             "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The second arrow cycle: TextBox3, TextBox4, TextBox5, TextBox6, TextBox9, TextBox10, then on
    ''' to TextBox1; Up from TextBox3 returns to the rate box.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Supplier lower bound, same pattern as the other code boxes; the search adds ID-card and RUC
    ''' columns.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR",
                                 "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR",
                                 "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Vendor bounds; like the supplier boxes, their clauses are built from the raw untrimmed text.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label9,
                         "NUMVENDEDOR", "VENDEDOR",
                         "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13,
                                "NUMVENDEDOR", "VENDEDOR",
                                "DESVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The '*' check here is nested inside the branch for accepted characters, which has the same
    ''' effect as in TextBox1, since a character missing from StringCadena is already zeroed.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            ' Vendor search; the pick fills TextBox5, its Tag and Label9.
            If KeyAscii = 42 Then
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR",
                                     "NUMVENDEDOR", "Buscar Vendedor")
                If Campo_clave_tablas <> "0" Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR",
                                     "NUMVENDEDOR", "Buscar Vendedor")
                If Campo_clave_tablas <> "0" Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    Label13.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' A blank box is skipped, so the label keeps whatever it showed before.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text = "" Then
            Exit Sub
        End If

        ' Looking up NUMDONACION by itself only tests that the number exists; an empty result
        ' means it does not.
        Dim descripcion = funcion.Descripcion_Tabla("NUMDONACION", "DONACION", "NUMDONACION", TextBox9.Text, EmpCodigo)

        If descripcion = "" Then
            Mensaje("Numero de Donacion no existe")
        Else
            ' The Tag gets the donation's CODDONACION key, and the donation's supplier key is read
            ' to look up the name.
            TextBox9.Tag = funcion.Validar_Tabla("CODDONACION", "DONACION", "NUMDONACION", TextBox9.Text, EmpCodigo)
            Dim codprovDesde As String = funcion.Validar_Tabla("CODPROVEEDOR", "DONACION", "NUMDONACION", TextBox9.Text, EmpCodigo)
            ' The label shows the supplier as surname and name separated by a space.
            Label16.Text = funcion.Descripcion_Tabla("APELLIDO + ' ' + NOMBRE", "PROVEEDOR", "CODPROVEEDOR", codprovDesde, EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Same checks as TextBox9 for the upper donation bound, writing to Label17.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text = "" Then
            Exit Sub
        End If

        Dim descripcion = funcion.Descripcion_Tabla("NUMDONACION", "DONACION", "NUMDONACION", TextBox10.Text, EmpCodigo)

        If descripcion = "" Then
            Mensaje("Numero de Donacion no existe")
        Else
            TextBox10.Tag = funcion.Validar_Tabla("CODDONACION", "DONACION", "NUMDONACION", TextBox10.Text, EmpCodigo)
            Dim codprovDesde As String = funcion.Validar_Tabla("CODPROVEEDOR", "DONACION", "NUMDONACION", TextBox10.Text, EmpCodigo)
            Label17.Text = funcion.Descripcion_Tabla("APELLIDO + ' ' + NOMBRE", "PROVEEDOR", "CODPROVEEDOR", codprovDesde, EmpCodigo)
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Last box in the Enter order, so Enter moves focus to cmdMostrar.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
            If KeyAscii = 42 Then
                ' Searches donations aliased as D and shows each donation's supplier name, built
                ' by a subquery, as its description.
                Buscar_Tabla("DONACION D", "(SELECT RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE) FROM PROVEEDOR P WHERE P.CODPROVEEDOR = D.CODPROVEEDOR)", "D.CODDONACION", "D.NUMDONACION", "Buscar Donacion")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label17.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down from the last box wraps to TextBox1, joining the two arrow cycles into one loop.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox9 goes back to TextBox6, the upper vendor bound.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Lower donation bound, same search as TextBox10, filling Label16; Enter moves to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("DONACION D", "(SELECT RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE) FROM PROVEEDOR P WHERE P.CODPROVEEDOR = D.CODPROVEEDOR)", "D.CODDONACION", "D.NUMDONACION", "Buscar Donacion")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label16.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
