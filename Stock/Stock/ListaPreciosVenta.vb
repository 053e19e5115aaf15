' Lets the user choose ranges of branches, products, suppliers, laboratories and dates, turns them
' into SQL filter text and opens a Crystal Reports price list in a viewer. On load the form sets
' its captions, clears the fields, and restores its window state and gradient colors from an XML
' settings file next to the executable. The user fills each range box by typing or by pressing
' asterisk to pick a record from a lookup. Mostrar runs Validaciones, then ArmarCondicion and
' ArmarOrden store condicion, condicionCompra and tipo in fields, and infListaPrecioVenta passes
' those to the report's data source. On close, the window state and the Color1/Color2 names are
' written back to the same XML file.
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO 'Libreria para el manejo de archivos

Namespace Stock
Partial Public Class ListaPreciosVenta
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Instance used by the Validated handlers for descripcion_rango and Descripcion_Tabla; AColor
    ''' is called on the type itself, not through this field.
    ''' </summary>
    Dim Funcion As New Funcion.Funcion
    Dim i As Integer
    ''' <summary>
    ''' condicion and condicionCompra are rebuilt together by ArmarCondicion on every Mostrar click
    ''' and handed to the report data source; they differ only in the date column they filter, the
    ''' sales date or the purchase date.
    ''' </summary>
    Private condicion As String
    Private condicionprecio As String
    Private condicionCompra As String
    Private orden As String
    Private canDecimales As Integer
    ''' <summary>
    ''' 0 when RadioButton1 (alphabetical) is checked, 1 otherwise; set by ArmarOrden and passed to
    ''' the report data source as a Byte.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Color1 and Color2 hold the Color.Name of each gradient picker, which is either a known color
    ''' name or an ARGB hex string; only ColorChanged assigns them, and _Closing writes them to the
    ''' settings file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' One handler serves both pickers, so any change reads both names again even if only one color
    ''' moved; Refresh then repaints through OnPaintBackground with the new pair.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        'This line is not needed for the gradient - all we are doing
        'here is letting the form refresh itself (i.e. the visual effect)
        'whenever a new color is chosen...
        Me.Refresh()

        'Set the color1 y color2
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area; MyBase is not called, so nothing else paints
    ''' underneath.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim linearBrush As System.Drawing.Brush
        ' The empty Catch swallows brush errors, such as the ArgumentException LinearGradientBrush
        ' raises for a zero-width or zero-height rectangle while the form is minimized; that paint
        ' pass then leaves the background unfilled.
        Try

            'Refer to our color picker for the top-left and bottom-right colors...
            linearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                                                           Me.TopLeftColor.Color, _
                                                                           Me.BottomRightColor.Color, _
                                                                           System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            'Fill the background with the gradient brush...
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        Catch
        Finally
            ' linearBrush stays Nothing when the constructor throws, so this check keeps Finally
            ' from calling Dispose on a null reference.
            If Not linearBrush Is Nothing Then
                linearBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        'Simply calling the refresh here, will cause the gradient to repaint
        'itself any time the form resizes, otherwise it won't redraw the
        'gradient when larger (you can leave this code line out if you prefer
        'to create a "sizingbox" (the dotted line thing) when the form resizes)
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads the settings XML beside the executable and applies the add entries under
    ''' configuration/Usuario whose key matches this form's Name. The bare Name gives the window
    ''' state ("1" maximized, anything else normal), and Name &amp; "Color1" or Name &amp; "Color2"
    ''' gives a gradient color through AColor. Keys that are absent leave the designer defaults in
    ''' place. A missing or malformed file makes Load throw, and the exception propagates out of
    ''' _Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim sFic As New FileInfo(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\ElriVo.xml")
        Dim xdoc As New XmlDocument

        xdoc.Load(sFic.FullName)
        For Each _node As XmlNode In xdoc("configuration")("Usuario")
            ' Only add elements are considered; comments and other child nodes under Usuario fail
            ' this name test and are skipped.
            If _node.Name = "add" Then
                If _node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString) Then
                    If _node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If _node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color1") Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If _node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color2") Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones that runs as the form closes: it overwrites the value attribute of
    ''' existing matching keys with the current window state and the Color1/Color2 names, then saves
    ''' the file. It only edits keys already present and never adds any, so a form whose keys are
    ''' absent from the file is never persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim sFic As New FileInfo(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\ElriVo.xml")
        Dim xdoc As New XmlDocument
        xdoc.Load(sFic.FullName)
        For Each _node As XmlNode In xdoc("configuration")("Usuario")
            If _node.Name = "add" Then
                If _node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString) Then
                    ' Stored as "1" or "0" to match what Configuraciones tests; a minimized form
                    ' is saved as "0" and reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        _node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        _node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If _node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color1") Then
                    _node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If _node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color2") Then
                    _node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Save rewrites the whole document at the same path, so entries belonging to other forms
        ' that were loaded above are written back unchanged.
        xdoc.Save(sFic.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape, so Escape closes the form,
    ''' which also runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Clears every range box and its description label, leaves Fecha1 empty and sets Fecha2 to
    ''' today, reloads the order combo, re-checks the title option and alphabetical order, and
    ''' returns focus to the first field. Called on load and by cmdLimpiar.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        Label34.Text = ""
        Label36.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' When Fecha1 stays blank, ArmarCondicion adds only an upper date bound, so an untouched
        ' form filters on dates up to today.
        Fecha2.Text = Now.ToShortDateString

        ' Errors raised while filling the combo are swallowed, so a failure there does not stop
        ' the rest of the reset.
        Try
            'cargar los datos en el combobox
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception
        End Try

        FlatCheckBox1.Checked = True
        Me.RadioButton1.Checked = True
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, then hooks the form-level KeyPress (Escape closes) and KeyDown
    ''' (F9 search). These form handlers see keys typed in child controls only when the form's
    ''' KeyPreview is on. Texto must run only once, because a second call would attach each handler
    ''' again.
    ''' </summary>
    Private Sub Texto()

        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"

        Label33.Text = "Desde Producto"
        Label35.Text = "Hasta Producto"

        Label24.Text = "Desde Proveedor"
        Label26.Text = "Hasta Proveedor"

        Label28.Text = "Desde Laboratorio"
        Label30.Text = "Hasta Laboratorio"

        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"

        Label45.Text = "Orden"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numérico"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones

    End Sub
    ''' <summary>
    ''' Order matters: captions and handlers come first, then Limpiar sets the defaults, and
    ''' Configuraciones runs last so the saved window state and colors override those defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Validaciones must pass before anything is built. ArmarCondicion and ArmarOrden then refresh
    ''' the condicion, condicionCompra and tipo fields that infListaPrecioVenta reads, so skipping
    ''' them would send the previous click's values.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            infListaPrecioVenta()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Shared pattern for the range boxes: a character not found in StringCadena is zeroed and
    ''' swallowed through e.Handled, Enter (13) moves focus to the next field, and asterisk (42)
    ''' opens the lookup instead of being typed. Because the filter runs first, the asterisk lookup
    ''' only fires when StringCadena contains "*".
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox2.Focus()
        End If

        If KeyAscii = 42 Then

            Stock.MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            ' A key of 0 is treated as no row chosen, so cancelling the lookup leaves the box, its
            ' Tag and its label untouched; otherwise the Tag gets the record key, the box gets its
            ' visible number and the label gets its description.
            If Stock.MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Stock.MdBuscador.Campo_clave_tablas
                TextBox1.Text = Stock.MdBuscador.Campo_numero_tablas
                Label2.Text = Stock.MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox17.Focus()

        End If

        If KeyAscii = 42 Then
            Stock.MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            If Stock.MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Stock.MdBuscador.Campo_clave_tablas
                TextBox2.Text = Stock.MdBuscador.Campo_numero_tablas
                Label4.Text = Stock.MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox18.Focus()

            If KeyAscii = 42 Then

                ' The product lookup adds CODIGOORIGINAL and the entry date, formatted with SQL
                ' Server style 103, as extra columns. The chosen CODIGOBARRA becomes the box text,
                ' which is the column ArmarCondicion filters on.
                Stock.MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

                If Stock.MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Stock.MdBuscador.Campo_clave_tablas
                    TextBox17.Text = Stock.MdBuscador.Campo_numero_tablas
                    Label34.Text = Stock.MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox13.Focus()

            If KeyAscii = 42 Then
                Stock.MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

                If Stock.MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox18.Tag = Stock.MdBuscador.Campo_clave_tablas
                    TextBox18.Text = Stock.MdBuscador.Campo_numero_tablas
                    Label36.Text = Stock.MdBuscador.Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Unlike the text boxes, Enter here moves to cmdMostrar, so pressing Enter through the fields
    ''' ends on the button.
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The Up/Down handlers form a ring over the filter fields: TextBox1, TextBox2, TextBox17,
    ''' TextBox18, TextBox13, TextBox14, TextBox15, TextBox16, Fecha1, Fecha2, FlatComboBox3 and
    ''' back to TextBox1. Moving a field in that order means editing the handlers of both of its
    ''' neighbours.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.FlatComboBox3.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.TextBox17.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.TextBox18.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox17.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.TextBox13.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub FlatComboBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatComboBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' On leaving the box, the box, its label, the column, the table, the description expression
    ''' and EmpCodigo go to Funcion.descripcion_rango, and whatever that returns is passed to
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(Funcion.descripcion_rango(Me.TextBox1, Me.Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(Funcion.descripcion_rango(Me.TextBox2, Me.Label4, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Product boxes are checked on CODIGOBARRA, the same column the lookup writes into the text
    ''' and ArmarCondicion filters on.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(Funcion.descripcion_rango(Me.TextBox17, Me.Label34, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(Funcion.descripcion_rango(Me.TextBox18, Me.Label36, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Rejects a range whose Hasta sorts before its Desde and focuses the offending box; leaving
    ''' either side empty skips the check for that pair. The comparison is textual, not numeric:
    ''' Desde "9" with Hasta "10" is refused because "1" sorts before "9", while "09" to "10"
    ''' passes.
    ''' </summary>
    Function Validaciones() As Boolean

        If (TextBox1.Text.Length <> 0) And (TextBox2.Text.Length <> 0) Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                TextBox2.Focus()
                Return False
            End If
        End If
        If (TextBox17.Text.Length <> 0) And (TextBox18.Text.Length <> 0) Then
            If TextBox18.Text < TextBox17.Text Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                TextBox18.Focus()
                Return False
            End If
        End If
        If (TextBox13.Text.Trim.Length <> 0) And (TextBox14.Text.Trim.Length <> 0) Then
            If TextBox14.Text < TextBox13.Text Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                TextBox14.Focus()
                Return False
            End If
        End If
        If (TextBox15.Text.Trim.Length <> 0) And (TextBox16.Text.Trim.Length <> 0) Then
            If TextBox16.Text < TextBox15.Text Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                TextBox16.Focus()
                Return False
            End If
        End If
        ' Dates are compared through FechaDate, so this check is chronological; a blank
        ' FechaCadena on either side skips it.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha Desde debe ser menor")
                Fecha1.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Maps the combo choice to a sort column name and the radio buttons to tipo. Alphabetical with
    ''' CODIGO gives " CODIGO", numeric with CODIGO gives " ORDENCODIGO", and DESCRIPCION gives "
    ''' DESCRIPCION" either way. An item that matches neither case leaves orden empty.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        If Me.RadioButton1.Checked Then
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = " CODIGO"
                Case "DESCRIPCION"
                    orden = " DESCRIPCION"
            End Select
            tipo = 0
        Else
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = " ORDENCODIGO"
                Case "DESCRIPCION"
                    orden = " DESCRIPCION"
            End Select
            tipo = 1
        End If
    End Sub
    ''' <summary>
    ''' Builds two parallel SQL filter strings from the filled fields. For each pair, two filled
    ''' sides give &gt;= and &lt;=, only Desde gives &gt;=, only Hasta gives &lt;=, and two empty
    ''' sides add nothing. Each piece begins with AND, so the text is only valid SQL when appended
    ''' after an existing predicate. Example: TextBox1 "3" and TextBox2 "7" yield "AND S.NUMSUCURSAL
    ''' &gt;= '3' AND S.NUMSUCURSAL &lt;= '7' ".
    ''' </summary>
    Private Sub ArmarCondicion() 'REALIZAR CONDICICON

        condicion = ""
        condicionprecio = ""
        condicionCompra = ""

        If (TextBox1.Text.Length <> 0) And (TextBox2.Text.Length <> 0) Then
            ' Typed values pass through Comillas, which doubles apostrophes before the value is
            ' placed between the SQL quotes.
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox2.Text) & "' "
            condicionCompra = condicionCompra & "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox2.Text) & "' "
        End If

        If (TextBox1.Text.Length <> 0) And (TextBox2.Text.Length = 0) Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox1.Text) & "'"
            condicionCompra = condicionCompra & "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox1.Text) & "'"
        End If

        If (TextBox1.Text.Length = 0) And (TextBox2.Text.Length <> 0) Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox2.Text) & "' "
            condicionCompra = condicionCompra & "AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox2.Text) & "' "
        End If

        If (TextBox17.Text.Length <> 0) And (TextBox18.Text.Length <> 0) Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(Me.TextBox17.Text) & "' AND P.CODIGOBARRA <= '" & Comillas(Me.TextBox18.Text) & "' "
            condicionCompra = condicionCompra & "AND P.CODIGOBARRA >= '" & Comillas(Me.TextBox17.Text) & "' AND P.CODIGOBARRA <= '" & Comillas(Me.TextBox18.Text) & "' "
        End If

        If (TextBox17.Text.Length <> 0) And (TextBox18.Text.Length = 0) Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(Me.TextBox17.Text) & "'"
            condicionCompra = condicionCompra & "AND P.CODIGOBARRA >= '" & Comillas(Me.TextBox17.Text) & "'"
        End If

        If (TextBox17.Text.Length = 0) And (TextBox18.Text.Length <> 0) Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & Comillas(Me.TextBox18.Text) & "' "
            condicionCompra = condicionCompra & "AND P.CODIGOBARRA <= '" & Comillas(Me.TextBox18.Text) & "' "
        End If

        If (TextBox13.Text.Length <> 0) And (TextBox14.Text.Length <> 0) Then
            condicion = condicion & "AND PRO.NUMPROVEEDOR >= '" & Comillas(Me.TextBox13.Text) & "' AND PRO.NUMPROVEEDOR <= '" & Comillas(Me.TextBox14.Text) & "' "
            condicionCompra = condicionCompra & "AND PRO.NUMPROVEEDOR >= '" & Comillas(Me.TextBox13.Text) & "' AND PRO.NUMPROVEEDOR <= '" & Comillas(Me.TextBox14.Text) & "' "
        End If

        If (TextBox13.Text.Length <> 0) And (TextBox14.Text.Length = 0) Then
            condicion = condicion & "AND PRO.NUMPROVEEDOR >= '" & Comillas(Me.TextBox13.Text) & "'"
            condicionCompra = condicionCompra & "AND PRO.NUMPROVEEDOR >= '" & Comillas(Me.TextBox13.Text) & "'"
        End If

        If (TextBox13.Text.Length = 0) And (TextBox14.Text.Length <> 0) Then
            condicion = condicion & "AND PRO.NUMPROVEEDOR <= '" & Comillas(Me.TextBox14.Text) & "' "
            condicionCompra = condicionCompra & "AND PRO.NUMPROVEEDOR <= '" & Comillas(Me.TextBox14.Text) & "' "
        End If

        If (TextBox15.Text.Length <> 0) And (TextBox16.Text.Length <> 0) Then
            ' Laboratory bounds use the Tag, the key set by the lookup or by the Validated
            ' handlers, rather than the typed number, and compare it with P.CODLABORATORIO. The
            ' Text only decides whether a side is present, so a leftover Tag on an empty box is
            ' ignored.
            condicion = condicion & "AND P.CODLABORATORIO >= '" & Me.TextBox15.Tag & "' AND P.CODLABORATORIO <= '" & Me.TextBox16.Tag & "' "
            condicionCompra = condicionCompra & "AND P.CODLABORATORIO >= '" & Me.TextBox15.Tag & "' AND P.CODLABORATORIO <= '" & Me.TextBox16.Tag & "' "
        End If

        If (TextBox15.Text.Length <> 0) And (TextBox16.Text.Length = 0) Then
            condicion = condicion & "AND P.CODLABORATORIO >= '" & TextBox15.Tag & "'"
            condicionCompra = condicionCompra & "AND P.CODLABORATORIO >= '" & TextBox15.Tag & "'"
        End If

        If (TextBox15.Text.Length = 0) And (TextBox16.Text.Length <> 0) Then
            condicion = condicion & "AND P.CODLABORATORIO <= '" & TextBox16.Tag & "' "
            condicionCompra = condicionCompra & "AND P.CODLABORATORIO <= '" & TextBox16.Tag & "' "
        End If


        ' The sales filter uses V.FECHAVENTA and the purchase filter uses C.FECHACOMPRA with the
        ' same bounds; presence is judged by the trimmed Text, while the value inserted is
        ' FechaCadena.
        If Not Fecha1.Text.Trim.Length = 0 And Not Fecha2.Text.Trim.Length = 0 Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) " & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionCompra = condicionCompra & "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) " & "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Not Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length = 0 Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
            condicionCompra = condicionCompra & "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.Text.Trim.Length = 0 And Not Fecha2.Text.Trim.Length = 0 Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionCompra = condicionCompra & "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

    End Sub
    'Duplica las comillas simples para usar el valor dentro de la sentencia SQL
    Private Function Comillas(ByVal valor As String) As String
        ' Example: D'Angelo becomes D''Angelo, which SQL reads back as D'Angelo inside the quoted
        ' literal.
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Creates a fresh VerInformes and report object on each call and shows the viewer without
    ''' blocking, so earlier report windows stay open. The data source receives every range box's
    ''' text with its description label, both dates, both condition strings, the title flag (1 when
    ''' FlatCheckBox1 is checked) and tipo.
    ''' </summary>
    Private Sub infListaPrecioVenta()
        Dim _Titulo As Byte
        If Me.FlatCheckBox1.Checked = True Then
            _Titulo = 1
        Else
            _Titulo = 0
        End If
        Ver = New VerInformes
        reporte = New Reportes.infListaPreciosVenta

        reporte.SetDataSource(informe.InfListaPrecioVenta(Me.TextBox1.Text, Me.Label2.Text, Me.TextBox2.Text, Me.Label4.Text, Me.TextBox17.Text, Me.Label34.Text, Me.TextBox18.Text, Me.Label36.Text, Me.TextBox13.Text, Me.Label25.Text, Me.TextBox14.Text, Me.Label27.Text, Me.TextBox15.Text, Me.Label29.Text, Me.TextBox16.Text, Me.Label31.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.condicion, Me.condicionCompra, _Titulo, CByte(Me.tipo), 0, 0))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Clearing first stops repeated Limpiar calls from appending the two sort options again; the
    ''' item texts must match the Case labels in ArmarOrden exactly, or orden stays empty.
    ''' </summary>
    Private Sub cargarcombobox()
        'limpio el combo
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyDown in Texto, so F9 opens the product search from any field;
    ''' nothing from the search result is copied into this form's boxes here.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'F9
        If e.KeyCode = Keys.F9 Then

            Stock.MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)

        End If
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.TextBox14.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox14.Focus()

        End If

        If KeyAscii = 42 Then

            ' The supplier lookup shows the name as trimmed APELLIDO, NOMBRE, plus NUMCEDULA and
            ' RUC columns; the chosen NUMPROVEEDOR becomes the text that ArmarCondicion compares
            ' with PRO.NUMPROVEEDOR.
            Stock.MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")

            If Stock.MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Stock.MdBuscador.Campo_clave_tablas
                TextBox13.Text = Stock.MdBuscador.Campo_numero_tablas
                Label25.Text = Stock.MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(Funcion.descripcion_rango(Me.TextBox13, Me.Label25, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox13.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.TextBox15.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox15.Focus()
        End If

        If KeyAscii = 42 Then
            Stock.MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")

            If Stock.MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Stock.MdBuscador.Campo_clave_tablas
                TextBox14.Text = Stock.MdBuscador.Campo_numero_tablas
                Label27.Text = Stock.MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(Funcion.descripcion_rango(Me.TextBox14, Me.Label27, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox14.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.TextBox16.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox16.Focus()
        End If

        If KeyAscii = 42 Then
            Stock.MdBuscador.Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")

            If Stock.MdBuscador.Campo_clave_tablas <> 0 Then
                ' The laboratory lookup sets the Tag straight from the chosen key, which is the
                ' value ArmarCondicion filters on.
                TextBox15.Tag = Stock.MdBuscador.Campo_clave_tablas
                TextBox15.Text = Stock.MdBuscador.Campo_numero_tablas
                Label29.Text = Stock.MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Besides the shared description check, this refreshes the Tag from the typed number through
    ''' Descripcion_Tabla, because a number typed by hand never passes through the asterisk lookup
    ''' that would otherwise set it. An empty box keeps its old Tag, which ArmarCondicion ignores
    ''' because it checks the Text first.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(Funcion.descripcion_rango(Me.TextBox15, Me.Label29, "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))

        If TextBox15.Text <> "" Then
            TextBox15.Tag = Me.Funcion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", TextBox15.Text, EmpCodigo)
        End If
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.Fecha1.Focus()

        End If

        If KeyAscii = 42 Then
            Stock.MdBuscador.Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")

            If Stock.MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Stock.MdBuscador.Campo_clave_tablas
                TextBox16.Text = Stock.MdBuscador.Campo_numero_tablas
                Label31.Text = Stock.MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(Funcion.descripcion_rango(Me.TextBox16, Me.Label31, "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))

        If TextBox16.Text <> "" Then
            TextBox16.Tag = Me.Funcion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", TextBox16.Text, EmpCodigo)
        End If
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox16.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Date boxes are not filtered against StringCadena: Enter moves on and asterisk shows the
    ''' control's Mensaje text. e.Handled is never set, so the asterisk still reaches the date
    ''' control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Me.Fecha2.Focus()
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True : Exit Sub

            Case Keys.Down
                Me.FlatComboBox3.Focus()
                e.Handled = True : Exit Sub
        End Select
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter from Fecha2 goes to the order combo, following the same order as the Up/Down ring.
        If KeyAscii = 13 Then Me.FlatComboBox3.Focus()
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
End Class
End Namespace
