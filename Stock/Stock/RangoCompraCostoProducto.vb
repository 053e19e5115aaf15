' Collects a purchase date range, a branch number range and a currency with its exchange rate,
' checks them, and turns them into a SQL filter for a purchase cost report. On load it styles the
' controls, resets the fields, fills the default currency and its rate, and then applies window
' state and gradient colors read from an XML settings file beside the assembly. On closing the
' same keys in that file are rewritten. cmdMostrar_Click runs Validaciones, then ArmarCondicion,
' which leaves the filter in the condiciones field, and then the report call. Option Compare Text
' makes every string comparison here case-insensitive, including the branch range check.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.IO

Namespace stock
Partial Public Class RangoCompraCostoProducto
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes()
    Dim sentFuncion As New Funcion.Funcion()

    ''' <summary>
    ''' Color1 and Color2 hold the gradient color names that the Closing handler writes back; only
    ''' ColorChanged assigns them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' SQL filter fragment rebuilt by ArmarCondicion on each cmdMostrar click, just before the
    ''' report call.
    ''' </summary>
    Dim condiciones As String = ""
    Dim tipoFecha As String
    ''' <summary>
    ''' Decimal count for the selected currency, set by DecimalMoneda: 0 when the currency's
    ''' DECIMALES column reads "0", otherwise the global import decimals.
    ''' </summary>
    Dim canDecimales As Integer
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Overrides the OnPaintBackground event handler
        'This code will be executed each time the window is invalidated/resized/refreshed
        Dim brocha As Brush
        ' The brush constructor throws when the client area has zero width or height, as when the
        ' form is minimized; the empty Catch skips painting in that case.
        Try
            brocha = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, ClientRectangle)
        Catch
            ' Do Nothing
        Finally
            ' brocha stays Nothing if the constructor threw, so the check keeps Dispose from
            ' failing.
            If Not brocha Is Nothing Then brocha.Dispose()
        End Try
    End Sub

    Private Sub RangoCompraCostoProducto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint so the gradient is recomputed for the new client size instead of
        ' leaving stretched or partial strips.
        Me.Refresh()
    End Sub

    Sub Configuraciones()
        ' Reads settings from ElriVo.xml in the folder of the running assembly, not the working
        ' directory. There is no Try, so a missing file or a missing configuration/Usuario element
        ' raises an exception out of the Load handler.
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaAssembly As String = myAssembly.Location
        Dim nombreAssembly As String = rutaAssembly
        nombreAssembly = Path.GetDirectoryName(rutaAssembly)
        Dim archivo As New FileInfo(nombreAssembly & "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.Load(archivo.FullName)
        Dim node As XmlNode
        ' Only "add" children of configuration/Usuario are read; each is a key/value pair, and
        ' keys other than the three handled below are ignored.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoCompraCostoProducto" Then
                    ' Any value other than "1", including an empty one, gives a normal window.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoCompraCostoProductoColor1" Then
                    ' Color.FromName takes a color name such as "Blue"; the stored value comes
                    ' from Color.Name written on closing.
                    TopLeftColor.Color = Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoCompraCostoProductoColor2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints immediately with the new colors and records their names so closing can save
        ' them.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Private Sub RangoCompraCostoProducto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: controls are styled first, Limpiar fills fields and the default currency,
        ' labels get their text, and Configuraciones last sets window state and colors.
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    Private Sub RangoCompraCostoProducto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Locates and loads the same settings file as Configuraciones, then updates values in
        ' place.
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaAssembly As String = myAssembly.Location
        Dim nombreAssembly As String = rutaAssembly
        nombreAssembly = Path.GetDirectoryName(rutaAssembly)
        Dim archivo As New FileInfo(nombreAssembly & "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.Load(archivo.FullName)
        Dim node As XmlNode
        ' Only keys already present in the file are updated; no new "add" nodes are created, so a
        ' missing key is simply not saved.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoCompraCostoProducto" Then
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoCompraCostoProductoColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoCompraCostoProductoColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved back, keeping every other setting as loaded.
        doc.Save(archivo.FullName)
    End Sub

    ''' <summary>
    ''' Styles each control by its runtime type name and wires Esc-to-close. Only direct children of
    ''' elControl are visited, so controls nested inside a container such as a GroupBox get neither
    ''' the handler nor the styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion()

        ' Each configured size gains a quarter point; a TAMANO1 of 8 becomes 8.25.
        Dim fuente1 As Single = CType(Principal.TAMANO1, Double) + 0.25
        Dim fuente2 As Single = CType(Principal.TAMANO2, Double) + 0.25
        Dim fuente3 As Single = CType(Principal.TAMANO3, Double) + 0.25
        Dim fuente4 As Single = CType(Principal.TAMANO4, Double) + 0.25

        For Each ctrl As Control In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir
            ' Matching is by exact type name, so a derived control whose class has another name is
            ' left unstyled.
            If ctrl.GetType().Name = "TextBox" Or ctrl.GetType().Name = "RadioButton" Or ctrl.GetType().Name = "TxtConta" Or ctrl.GetType().Name = "FlatComboBox" Or ctrl.GetType().Name = "CheckedListBox" Or ctrl.GetType().Name = "TxtMoneda" Then
                ctrl.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The color components come from Funcion's ColorRed/ColorGreen/ColorBlue on the
                ' configured value; CByte throws OverflowException if any falls outside 0 to 255.
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR1)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR1)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR1)))
            End If
            If ctrl.GetType().Name = "Label" Or ctrl.GetType().Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", fuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR2)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR2)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR2)))
            End If
            If ctrl.GetType().Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR4)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR4)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR4)))
            End If
            If ctrl.GetType().Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", fuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR3)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR3)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR3)))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Key code 27 is Escape; this handler is attached to every direct child control, so Esc
        ' closes the form from any of them.
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The string "0" is a sentinel that suppresses the popup altogether.
        If mensaje_desplegar <> "0" Then
            WinPopup2.WinPopupTitulo = "ElriVo"
            WinPopup2.WinPopupMensaje = mensaje_desplegar
            WinPopup2.WinPopupAutoHide = True
            WinPopup2.WinPopupGosthSpeed = 25
            WinPopup2.WinPopupAutoShow = True
            WinPopup2.WinPopupGosth = True
        End If
    End Sub
    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        label5.Text = "Moneda"
        Label6.Text = "Cotización"

        ToolTip1.SetToolTip(cmdMostrar, "Muestra el Informe")
        ToolTip1.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    Private Sub Limpiar()
        ' Both dates start at today; the three boxes and labels for branches and currency are then
        ' emptied before the default currency is looked up again.
        TextBox1.Text = funFecha()
        TextBox2.Text = funFecha()

        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""

        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""

        ' TxtMoneda1 is cleared first so its Finally check in MonedaCotizacion sees an empty rate
        ' when no rate is found.
        TxtMoneda1.Text = ""
        MonedaPredeterminada()
    End Sub

    ''' <summary>
    ''' Loads the company's default currency and binds its number, code and description; the data
    ''' set's first table is named "Table", so the bindings read its current row.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim TablaTemporal As New DataSet
            TablaTemporal = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            ' Bindings are cleared before being added, because WinForms throws when a second
            ' binding is added for the same property; Limpiar can run this many times.
            TextBox5.DataBindings.Clear()
            Label7.DataBindings.Clear()

            Label7.DataBindings.Add(New Binding("Text", TablaTemporal, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", TablaTemporal, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", TablaTemporal, "Table.CODMONEDA"))


            ' Both steps read TextBox5, whose Text (number) and Tag (code) were just filled by the
            ' bindings, so they must run after them.
            DecimalMoneda()
            MonedaCotizacion()

        Catch excn As Exception
        Finally
            If TextBox5.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim TablaTemporal As New DataSet
            ' The rate is looked up for the currency code in TextBox5.Tag on the "Hasta" date in
            ' TextBox2; editing TextBox2 later does not fetch it again in this code.
            TablaTemporal = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox5.Tag, TextBox2.Text)

            TxtMoneda1.DataBindings.Clear()
            ' Binding then clearing at once copies Cotizacion1Compra into Text once and detaches
            ' the box, so the user can overwrite the rate without touching the data set.
            TxtMoneda1.DataBindings.Add(New Binding("Text", TablaTemporal, "Table.Cotizacion1Compra"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
            ' An empty rate after the lookup, whether from an error or no row, produces a warning
            ' naming the date used.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox2.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Makes two separate decisions: the rate box's decimals follow the company setting from
    ''' DecimalPrincipal, while canDecimales follows the chosen currency's DECIMALES value.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox5.Text, Principal.EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy with day and month zero-padded, always ten characters, the
    ''' same shape the slash auto-insertion in the date boxes produces.
    ''' </summary>
    Private Function funFecha() As String
        Dim FUNFECHA1 As String
        FUNFECHA1 = Format(Now, "dd")
        FUNFECHA1 = FUNFECHA1 & "/" & Format(Now, "MM")
        FUNFECHA1 = FUNFECHA1 & "/" & Format(Now, "yyyy")

        funFecha = FUNFECHA1
    End Function

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim tecla As Object
        ' Allowed keys are digits, slash, Backspace (8), Enter (13), space and asterisk; anything
        ' else is swallowed.
        tecla = "0123456789/" & Chr(8) & Chr(13) & " *"
        If InStr(tecla, Chr(keyascii), CompareMethod.Text) = 0 Then
            keyascii = 0
        Else
            ' A slash is appended before a digit is typed when the text is 2 or 5 characters long:
            ' typing 0, 5, 0 gives "05/0", and the same at 5 characters gives the second slash.
            If keyascii >= 48 And keyascii <= 57 And (TextBox1.Text.Length = 2 Or TextBox1.Text.Length = 5) Then
                TextBox1.AppendText("/")
            End If
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
            ' Asterisk (42) fills today's date and is marked handled, so the "*" itself never
            ' reaches the box.
            If keyascii = 42 Then
                TextBox1.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        ' keyascii is only a local copy; setting it to 0 does not change the key, so Handled is
        ' what blocks the character.
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim tecla As Object
        tecla = "0123456789/" & Chr(8) & Chr(13) & " *"
        If InStr(tecla, Chr(keyascii), CompareMethod.Text) = 0 Then
            keyascii = 0
        Else
            If keyascii >= 48 And keyascii <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If
            If keyascii = 13 Then
                TextBox3.Focus()
            End If
            If keyascii = 42 Then
                TextBox2.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        ' Allowed characters come from Principal.StringCadena; any other key is blocked.
        If InStr(Principal.StringCadena, Chr(keyascii), CompareMethod.Text) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox4.Focus()
            End If
            If keyascii = 42 Then
                ' Asterisk opens the branch search; a nonzero Campo_clave_tablas after the call is
                ' taken as a pick and fills the code in Tag, the number in Text and the
                ' description in Label8.
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "",
                                   "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If
                ' Zeroing keyascii here makes the final check suppress the asterisk whether or not
                ' a branch was picked.
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filtering and branch search as TextBox3, writing into TextBox4 and Label9 and moving on
    ''' to the currency box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii), CompareMethod.Text) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox5.Focus()
            End If
            If keyascii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "",
                                  "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No character filtering here; only Enter moves focus and asterisk runs the currency search.
    ''' Picking a currency here does not refresh decimals or the rate; that happens when the box is
    ''' validated.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda1.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "",
                                 "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            keyascii = 0

        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            cmdMostrar.Focus()
        End If
        ' keyascii is 0 only for a NUL character, so in practice every key, Enter included,
        ' reaches the box.
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down walk the six inputs as a ring: TextBox1, TextBox2, TextBox3, TextBox4,
        ' TextBox5, TxtMoneda1 and back to TextBox1.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim() <> "" Then
            ' IsDate uses the current culture, so "31/12/2023" passes only where day-first dates
            ' are the norm. A bad entry is cleared and focus returned; an empty box is allowed.
            If Not IsDate(TextBox1.Text) Then
                Mensaje("La fecha está mal escrita")
                TextBox1.Text = ""
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim() <> "" Then
            If Not IsDate(TextBox2.Text) Then
                Mensaje("La fecha está mal escrita")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim() = "" Then
            Exit Sub
        End If
        ' Validar_Tabla maps the branch number to its code; the code below treats 0 as not found.
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox3.Text, Principal.EmpCodigo, True)
        ' With Option Strict Off the Tag object compares against 0 numerically; on 0 the Tag keeps
        ' 0 and Label8 keeps whatever description it had before.
        If TextBox3.Tag = 0 Then
            Mensaje("Numero de Caja no definida")
        Else
            Label8.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox3.Tag, Principal.EmpCodigo, True)
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim() = "" Then
            Exit Sub
        End If
        TextBox4.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox4.Text, Principal.EmpCodigo, True)
        If TextBox4.Tag = 0 Then
            Mensaje("Numero de Caja no definida")
        Else
            Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, Principal.EmpCodigo, True)
        End If
    End Sub

    ''' <summary>
    ''' An emptied currency box falls back to the default currency; otherwise code and description
    ''' are looked up by number, then decimals and rate are recomputed, and Tag must be set first
    ''' because MonedaCotizacion reads it.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim() = "" Then
            MonedaPredeterminada()
        Else
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text, Principal.EmpCodigo, True)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text, Principal.EmpCodigo, True)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The filter is rebuilt only after validation passes, so the report never runs with a
        ' stale or half-checked condiciones.
        If Validaciones() Then
            ArmarCondicion()
            infRangoCompraCostoProducto()
        End If
    End Sub
    Private Function Validaciones() As Boolean
        ' Only the "Hasta" date is required; the "Desde" date may be empty.
        If TextBox2.Text = "" Then
            Mensaje("Ingrese una fecha")
            TextBox2.Focus()
            Validaciones = False
        Else

            'verificar si estan bien escritas las fechas
            If TextBox1.Text.Trim.Length <> 0 Or TextBox2.Text.Trim.Length <> 0 Then
                If TextBox1.Text.Trim.Length <> 0 Then
                    Try
                        ' CDate parses the text and the Date is turned back into text by VB rules,
                        ' which leave out a midnight time, so the box ends up holding the date in
                        ' the current culture's short form.
                        TextBox1.Text = CDate(TextBox1.Text)
                    Catch excn As Exception
                        Mensaje("La Fecha Desde esta mal escrita")
                        TextBox1.Text = ""
                        TextBox1.Focus()
                        Validaciones = False
                        Exit Function
                    Finally
                    End Try
                End If
                If TextBox2.Text.Trim.Length <> 0 Then
                    Try
                        TextBox2.Text = CDate(TextBox2.Text)
                    Catch excn As Exception
                        Mensaje("La Fecha Hasta esta mal escrita")
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Validaciones = False
                        Exit Function
                    End Try
                End If
            End If

            If IsDate(TextBox1.Text.Trim) And IsDate(TextBox2.Text.Trim) Then
                ' Equal dates pass; only a Hasta earlier than Desde is rejected.
                If CDate(TextBox2.Text) < CDate(TextBox1.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox1.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                ' This is a text comparison, case-insensitive under Option Compare Text, not a
                ' numeric one: "9" against "10" compares "9" with "1", so a 9-to-10 range is
                ' rejected while "09" to "10" passes.
                If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
            Validaciones = True
        End If
    End Function

    ''' <summary>
    ''' Every fragment starts with "AND " and ends with a space, so the result can only be appended
    ''' after an existing condition; with no criteria it stays empty.
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""

        ' After Validaciones TextBox2 is never empty, so from cmdMostrar only this branch or the
        ' "hasta only" branch below can apply.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Single quotes are doubled so the text stays inside the SQL literal; the CAST reads
            ' the text by the server's date settings, and BETWEEN includes both ends.
            condiciones = condiciones & "AND C.FECHACOMPRA BETWEEN CAST('" & Replace(TextBox1.Text.Trim, "'", "''") & "' AS DATETIME) AND CAST('" & Replace(TextBox2.Text.Trim, "'", "''") & "' AS DATETIME) "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND C.FECHACOMPRA >= CAST('" & Replace(TextBox1.Text.Trim, "'", "''") & "' AS DATETIME) "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND C.FECHACOMPRA <= CAST('" & Replace(TextBox2.Text.Trim, "'", "''") & "' AS DATETIME) "
        End If

        ' Branch numbers are compared as quoted strings, matching the text check in Validaciones;
        ' TextBox3 "3" alone gives "AND S.NUMSUCURSAL >= '3' ".
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Replace(TextBox3.Text.Trim, "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(TextBox4.Text.Trim, "'", "''") & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Replace(TextBox3.Text.Trim, "'", "''") & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Replace(TextBox4.Text.Trim, "'", "''") & "' "
        End If

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace
