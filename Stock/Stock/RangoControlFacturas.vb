' Drives a report-criteria window for invoice control: the user fills date, branch, client,
' currency, cashbox, shift and payment filters, and cmdMostrar turns them into SQL condition
' fragments that go, with display values, to informe.infControlFacturas, whose data feeds a
' Crystal Reports viewer. On load, Limpiar resets the fields and looks up the default currency
' with its decimals and exchange rate, and Configuraciones restores the window state and two
' gradient colours from an XML file beside the assembly, which the Closing handler writes back.
' Lookups go through Buscar_Tabla, whose choice comes back in the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values. ArmarCondicion must run before
' infControlFacturas because it fills the fields that the report call reads.
Namespace Stock
Partial Public Class RangoControlFacturas

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Colour names kept only so the Closing handler can save them; they are set only in
    ''' ColorChanged, so they stay Nothing until one of the colour pickers raises that event.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Repaints so the background gradient takes the new colours at once, then stores each colour's
    ''' Name, the same text that Color.FromName reads back in Configuraciones.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        MyBase.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim _Brush As Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' form is minimised; the empty Catch lets painting skip that case quietly.
            _Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(_Brush, Me.ClientRectangle)
        Catch
        Finally
            ' _Brush is still Nothing if the constructor threw, so the check stops Dispose from
            ' being called on nothing.
            If Not _Brush Is Nothing Then
                _Brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A full Refresh on every resize makes the gradient be recomputed over the new
    ''' ClientRectangle; without it only the newly exposed strips would repaint and the old gradient
    ''' would be left in place.
    ''' </summary>
    Private Sub RangoControlFacturas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        MyBase.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the user settings from the XML file next to the running assembly and applies the ones
    ''' this window cares about: window state and the two gradient colours. Keys for other windows
    ''' are skipped, and keys that are absent leave the designer defaults in place.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Datos_Configuracion As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Directorio_Configuraciones As String = Datos_Configuracion.Location, RutaArchivo As String
        Dim Archivo_Configuracion As System.IO.FileInfo
        RutaArchivo = System.IO.Path.GetDirectoryName(Directorio_Configuraciones)
        ' The file is found through the assembly's Location, not the working directory, so it has
        ' to be deployed beside the executable; Load throws if it is missing.
        Archivo_Configuracion = New System.IO.FileInfo(RutaArchivo & "\ElriVo.xml")
        Dim ArchivoXML As New System.Xml.XmlDocument()
        ArchivoXML.Load(Archivo_Configuracion.FullName)

        Dim Nodo As System.Xml.XmlNode
        ' Walks the children of the configuration/Usuario element; only "add" nodes carrying key
        ' and value attributes are read, and a missing attribute makes GetNamedItem return
        ' Nothing.
        For Each Nodo In ArchivoXML("configuration")("Usuario")
            If Nodo.Name = "add" Then
                ' A value of "1" maximises the window and any other value restores it to Normal,
                ' so "0", "" or a misspelt value all give Normal.
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoControlFacturas" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                ' Colours are stored by name, so a stored "Navy" becomes Color.Navy; an unknown
                ' name gives a colour whose RGB is zero.
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoControlFacturasColor1" Then
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoControlFacturasColor2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Order matters: Limpiar loads the default currency and its rate before Texto sets the
    ''' captions, and Configuraciones runs last so saved window state and colours override designer
    ''' values.
    ''' </summary>
    Private Sub RangoControlFacturas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Texto()
        Call Configuraciones()
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: loads the same file, overwrites the value of the existing add
    ''' entries for this window, then saves the whole document, so entries for other windows are
    ''' kept as they were. Keys that are not already present are not created.
    ''' </summary>
    Private Sub RangoControlFacturas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Datos_Configuracion As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Directorio_Configuraciones As String = Datos_Configuracion.Location, RutaArchivo As String
        Dim Archivo_Configuracion As System.IO.FileInfo
        RutaArchivo = System.IO.Path.GetDirectoryName(Directorio_Configuraciones)
        Archivo_Configuracion = New System.IO.FileInfo(RutaArchivo & "\ElriVo.xml")
        Dim ArchivoXML As New System.Xml.XmlDocument()
        ArchivoXML.Load(Archivo_Configuracion.FullName)

        Dim Nodo As System.Xml.XmlNode
        For Each Nodo In ArchivoXML("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoControlFacturas" Then
                    ' Maximised is saved as "1" and any other state, minimised included, as "0",
                    ' which Configuraciones reads back as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoControlFacturasColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoControlFacturasColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the file in place; if it is read-only or locked the exception happens
        ' inside Closing.
        ArchivoXML.Save(Archivo_Configuracion.FullName)
    End Sub

#Region " Rutina de Escape "

    ''' <summary>
    ''' Form-level KeyPress handler attached in Texto; it closes the window when the typed character
    ''' is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Keys.Escape is 27, the same as the Escape character code, so comparing the character
        ' code with the key enum works here.
        If KeyAscii = Keys.Escape Then Me.Close()
    End Sub

#End Region
    ''' <summary>
    ''' Sets the Spanish captions and tooltips at run time, then attaches the Escape handler.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        label5.Text = "Moneda"
        Label6.Text = "Cotización"
        Label17.Text = "Desde Cliente"
        Label16.Text = "Hasta Cliente"
        GroupBox1.Text = "Modalidad de Pago"
        FlatRadioButton1.Text = "Contado"
        FlatRadioButton2.Text = "Crédito"
        FlatRadioButton3.Text = "Todos"
        ToolTip1.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        ToolTip1.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Each call adds another handler, so Texto must run only once, as it does from the Load
        ' handler; a second call would make Salir run twice per key.
        AddHandler Me.KeyPress, AddressOf Salir


    End Sub

    ''' <summary>
    ''' Resets every criterion: it empties the inputs and description labels, sets both dates to
    ''' today, reloads the default currency and rate, and puts the radio buttons back to their
    ''' default choices.
    ''' </summary>
    Private Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox3.Text = ""
        TextBox9.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox1.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label19.Text = ""
        Label18.Text = ""
        TxtMoneda1.Text = ""
        ' Both dates are set to today only after ResetText, so a fresh form filters one day, today
        ' to today.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Fills TextBox5, Label7 and TxtMoneda1 again, since TxtMoneda1 was just emptied above.
        Call Me.MonedaPredeterminada()
        Me.FlatRadioButton3.Checked = True
        Me.FlatRadioButton5.Checked = True
        Me.FlatRadioButton9.Checked = True
        Me.FlatRadioButton17.Checked = True
        Me.FlatRadioButton14.Checked = False
        Me.FlatRadioButton15.Checked = False
        Me.FlatRadioButton16.Checked = False

    End Sub

    ''' <summary>
    ''' Loads the company's default currency through funcion.Predeterminado and binds its
    ''' description, number and code to Label7 and TextBox5, then derives decimals and the exchange
    ''' rate from it. Any failure is swallowed, and the only feedback is the message shown when
    ''' TextBox5 ends up empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds1 As New DataSet
            ds1 = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox5.DataBindings.Clear()
            Label7.DataBindings.Clear()
            ' The bindings use the "Table" table of the returned DataSet, so the first row sets
            ' the text; old bindings are cleared first because a property can hold only one
            ' binding.
            Label7.DataBindings.Add(New Binding("Text", ds1, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", ds1, "Table.NUMMONEDA"))
            ' The currency code goes into Tag while Text shows the number; MonedaCotizacion and
            ' the report call both read Tag.
            TextBox5.DataBindings.Add(New Binding("Tag", ds1, "Table.CODMONEDA"))
            ' Must follow the bindings: DecimalMoneda reads TextBox5.Text and MonedaCotizacion
            ' reads TextBox5.Tag.
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
        Finally
            ' Runs even after an exception, so an empty TextBox5 always brings up the prompt to
            ' enter a currency.
            If TextBox5.Text = "" Then Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the buying rate of the currency in TextBox5.Tag for the date in Fecha2 and leaves
    ''' it in TxtMoneda1 as plain text.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ' The rate depends on Fecha2, so the currency's Tag must already be set and Fecha2
            ' should hold the intended "to" date when this runs.
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha2.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Compra from the first row into Text; clearing
            ' straight away keeps that text but detaches the box, so later edits don't write back
            ' to the DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Compra"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' An empty result, from no rate row or from an error, gives a message that names
            ' Fecha2's date.
            If TxtMoneda1.Text.Length = 0 Then Call Mensaje("No existe una cotización cargada para la fecha " + Fecha2.Text + " , por favor ingrese una")
        End Try

    End Sub

    ''' <summary>
    ''' Sets two separate precisions: TxtMoneda1's display decimals follow the company-wide setting
    ''' from DecimalPrincipal, while canDecimales, later passed to the report, follows the DECIMALES
    ''' column of the currency whose number is in TextBox5. Each is either 0 or CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = 0 Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' The lookup result is compared as text, so only exactly "0" means no decimals; an empty
        ' result, for an unknown currency, gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to Fecha2; character code 42 shows the date control's own Mensaje and is
    ''' swallowed so it never reaches the field.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then Fecha2.Focus()
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox3.Focus()
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shared pattern for the lookup boxes: a character not found in StringCadena is dropped by
    ''' setting KeyAscii to 0 and then Handled. Enter therefore moves focus only if StringCadena
    ''' contains it. Code 42 opens Buscar_Tabla for branches, and a nonzero Campo_clave_tablas
    ''' counts as a pick, copying key, number and description into Tag, Text and Label8.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then TextBox4.Focus()
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' CDbl of the returned key is used as a Boolean, so 0 means nothing was chosen and
                ' the field is left unchanged.
                If CDbl(Campo_clave_tablas) Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If
                ' The 42 character is always swallowed, whether or not a record was chosen.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then TextBox9.Focus()
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Unlike the branch boxes, this box has no StringCadena filter, so every character is typed;
    ''' only code 42 is intercepted to open the currency search.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TxtMoneda1.Focus()
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Only Enter matters here, moving focus to TextBox1; KeyAscii is never set to 0 in this
    ''' handler, so typed characters always go through.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then TextBox6.Focus()
            If KeyAscii = 42 Then
                ' The user search returns DESUSUARIO as the "number", so TextBox1 ends up holding
                ' the user's description, which is the value ArmarCondicion compares with
                ' U.DESUSUARIO.
                Call Buscar_Tabla("USUARIO", "DESUSUARIO", "CODUSUARIO", "DESUSUARIO", "Buscar Usuario", "", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then TextBox2.Focus()
        End If
        ' Here the 42 test sits outside the Else, so the client search opens even when 42 is not
        ' in StringCadena and KeyAscii has already been set to 0 by the filter.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If CDbl(Campo_clave_tablas) Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If CDbl(Campo_clave_tablas) Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down arrows move through a ring: Fecha1, Fecha2, TextBox3, TextBox4, TextBox9,
    ''' TextBox2, TextBox5, TxtMoneda1 and back to Fecha1, while Up from Fecha1 jumps to TxtMoneda1.
    ''' The Enter chain is longer and runs on through TextBox1, TextBox6, TextBox7 and TextBox8 to
    ''' cmdMostrar.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                ' Down from TxtMoneda1 wraps to Fecha1, skipping TextBox1 and the cashbox and
                ' shift boxes, which have their own arrow chain.
                Fecha1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Shows the date control's message after validation; Mensaje receives whatever text the
    ''' control holds in Mensaje.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' descripcion_rango checks the typed branch number against SUCURSAL and fills Label8; its
        ' returned text is passed straight to Mensaje.
        Call Mensaje(funcion.descripcion_rango(TextBox3, Label8, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox4, Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Validates the currency number and fills Label7; an empty box then reloads the default
        ' currency, otherwise decimals and rate are recomputed for the chosen one.
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, TextBox5, Label7, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' Both branches refresh TxtMoneda1, so leaving the currency box always replaces a
        ' hand-typed rate.
        If TextBox5.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call Me.DecimalMoneda()
            Call Me.MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' A throwaway Label receives the description because the user box has no description label
        ' on the form; only the returned message is used.
        Dim la1 As New Label
        Call Mensaje(funcion.descripcion_rango(TextBox1, la1, "DESUSUARIO", "USUARIO", "DESUSUARIO", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' The description column is an SQL expression, so Label19 shows the surname and first
        ' name, trimmed and joined by two spaces.
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label19, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label18, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' Runs validation first; only when it passes are the conditions built and the report opened,
    ''' in that order, because infControlFacturas reads fields that ArmarCondicion fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            Call ArmarCondicion()
            Call infControlFacturas()
        End If
    End Sub
    ''' <summary>
    ''' Report state shared between ArmarCondicion, which writes it, and infControlFacturas, which
    ''' reads it. condiciones filters on V.CODVENTA and V.FECHAVENTA, condicionesExp on
    ''' V.CODEXPEDICION and V.FECHAEXPEDICION, and condicionesDev on V.CODDEVOLUCION and
    ''' V.FECHADEVOLUCION. Each string is a run of "AND ..." clauses.
    ''' </summary>
    Dim condiciones As String = ""
    Private tipoFecha, modalidadPago, tipo, tipop As String
    Private canDecimales As Integer
    Private condicionesExp As String = ""
    Private tipoProducto As Integer
    Private tipopago As Integer
    Private condicionesDev As String = ""
    ''' <summary>
    ''' Fecha2 is required, and Fecha1 may be empty. When both are present the "to" date may not be
    ''' earlier than the "from" date: 10/05 to 01/05 is rejected, while equal dates pass.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If Fecha2.FechaCadena = "" Then
            Call Mensaje("Ingrese una fecha")
            Fecha2.Focus()
            Return False
        End If
        ' VB "And" evaluates both sides, which only matters if FechaCadena has side effects; the
        ' check needs both strings to be non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Collects the flags and display values, asks informe.infControlFacturas for the data, binds
    ''' it to the combustibles report and shows it in a new maximised viewer. A new viewer and
    ''' report are made on each click.
    ''' </summary>
    Private Sub infControlFacturas()
        Dim estado As String
        Dim anula As Integer
        ' FlatCheckBox2 becomes the numeric anula flag, 1 when checked and 0 otherwise.
        If FlatCheckBox2.Checked = True Then
            anula = 1
        Else
            anula = 0
        End If
        estado = ""
        ' Sets a column suffix such as " , FECHA" that the report call receives as estado; if more
        ' than one of these buttons were checked, the later test would win, and with none checked
        ' the string stays empty.
        If Me.FlatRadioButton7.Checked Then estado = " , FECHA"
        If Me.FlatRadioButton8.Checked Then estado = " , OBSERVACION"
        If Me.FlatRadioButton9.Checked Then estado = " , ORDEN"
        If Me.FlatRadioButton10.Checked Then estado = " , NUMERO"

        Ver = New VerInformes
        reporte = New Reportes.infControlFacturasCombustibles
        ' Branch bounds go as their descriptions from Label8 and Label9, the currency as its code
        ' from Tag and its name, and the rate as TxtMonedaBase, together with the three condition
        ' strings and the captions set by ArmarCondicion.
        reporte.SetDataSource(informe.infControlFacturas(Label8.Text, Label9.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox5.Tag, Label7.Text, TxtMoneda1.TxtMonedaBase, canDecimales, condiciones, anula, Me.TextBox6.Text, Me.Label11.Text, Me.Label12.Text, Me.condicionesExp, Me.tipoProducto, Me.modalidadPago, Me.tipo, Me.condicionesDev, estado, EmpCodigo, Me.tipop))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so typed text can sit inside an SQL string literal: O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function Escapar(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds the three condition strings from scratch on each call and sets the caption fields
    ''' for payment mode, product type and payment type. The payment-type choice decides which sets
    ''' of rows can match, by setting the other sets' key to 0. Range filters are then appended to
    ''' each string: a clause per bound, "BETWEEN" for dates when both bounds are given.
    ''' </summary>
    Public Sub ArmarCondicion()
        Dim estado As Integer
        Dim modal As Integer
        Dim modalidadExp As String
        condiciones = ""
        Me.condicionesExp = ""
        Me.condicionesDev = ""
        ' estado 0 means cash and 1 credit; 3 means no MODALIDADPAGO clause is added below.
        If Me.FlatRadioButton1.Checked Then
            estado = 0
            Me.modalidadPago = "CONTADO"
        ElseIf Me.FlatRadioButton2.Checked Then
            estado = 1
            Me.modalidadPago = "CREDITO"
        Else
            estado = 3
            Me.modalidadPago = "TODOS"
        End If

        ' tipoProducto is preset to 1 and then set again by every branch below.
        Me.tipoProducto = 1

        If Me.FlatRadioButton5.Checked Then
            Me.tipoProducto = 1
            tipo = "SOLO COMBUSTIBLES"
        ElseIf Me.FlatRadioButton6.Checked Then
            Me.tipoProducto = 2
            tipo = "OTROS PRODUCTOS"
        Else
            Me.tipoProducto = 3
            tipo = "TODOS"
        End If

        ' Tipos CONTADOMANUAL and FACTURA keep sales of type CON or FAC whose CODVENTA has no card
        ' ('TAR') collection, TARJETA keeps only sales with a card collection, and each of the
        ' three zeroes the other two sets through V.CODEXPEDICION = 0 and V.CODDEVOLUCION = 0.
        If Me.FlatRadioButton12.Checked Then
            Me.tipopago = 1
            Me.tipop = "CONTADOMANUAL"
            condiciones = condiciones + "AND TC.NUMTIPOCOMPRO = 'CON' " + _
            " AND V.CODVENTA  NOT IN (Select CFC.CODVENTA  FROM CAJAFACTURASCOBRADAS CFC INNER JOIN CAJAFORMACOBRO CF ON CF.CODINGRESO = CFC.CODINGRESO   INNER JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = CF.CODFORCOBRO   AND TF.NUMFORCOBRO = 'TAR' AND CODEMPRESA= '" & EmpCodigo & "') "
            Me.condicionesExp = Me.condicionesExp + "AND V.CODEXPEDICION = 0 "
            Me.condicionesDev = Me.condicionesDev + "AND V.CODDEVOLUCION = 0 "
        ElseIf Me.FlatRadioButton13.Checked Then
            Me.tipopago = 2
            Me.tipop = "TARJETA"
            condiciones = condiciones + " AND V.CODVENTA IN (Select CFC.CODVENTA " + _
            " FROM CAJAFACTURASCOBRADAS CFC INNER JOIN CAJAFORMACOBRO CF ON CF.CODINGRESO = CFC.CODINGRESO   INNER JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = CF.CODFORCOBRO   AND TF.NUMFORCOBRO = 'TAR' AND CODEMPRESA= '" & EmpCodigo & "') "
            Me.condicionesExp = Me.condicionesExp + "AND V.CODEXPEDICION = 0 "
            Me.condicionesDev = Me.condicionesDev + "AND V.CODDEVOLUCION = 0 "
        ElseIf Me.FlatRadioButton18.Checked Then
            ' EXPEDICION keeps only documents of type EXP in condicionesExp and sets sales and
            ' returns to key 0; DEVOLUCION below does the same for type DEV in condicionesDev.
            Me.tipopago = 3
            Me.tipop = "EXPEDICION"
            condiciones = condiciones + "AND V.CODVENTA = 0 "
            Me.condicionesDev = Me.condicionesDev + "AND V.CODDEVOLUCION = 0 "
            condicionesExp = condicionesExp + "AND TC.NUMTIPOCOMPRO = 'EXP' "
        ElseIf Me.FlatRadioButton11.Checked Then
            Me.tipopago = 4
            Me.tipop = "FACTURA"
            condiciones = condiciones + "AND TC.NUMTIPOCOMPRO = 'FAC' " + _
            " AND V.CODVENTA  NOT IN (Select CFC.CODVENTA  FROM CAJAFACTURASCOBRADAS CFC INNER JOIN CAJAFORMACOBRO CF ON CF.CODINGRESO = CFC.CODINGRESO   INNER JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = CF.CODFORCOBRO   AND TF.NUMFORCOBRO = 'TAR' AND CODEMPRESA= '" & EmpCodigo & "') "
            Me.condicionesExp = Me.condicionesExp + "AND V.CODEXPEDICION = 0 "
            Me.condicionesDev = Me.condicionesDev + "AND V.CODDEVOLUCION = 0 "
        ElseIf Me.FlatRadioButton19.Checked Then
            Me.tipopago = 5
            Me.tipop = "DEVOLUCION"
            Me.condicionesDev = Me.condicionesDev + "AND TC.NUMTIPOCOMPRO = 'DEV' "
            condiciones = condiciones + "AND V.CODVENTA = 0 "
            Me.condicionesExp = Me.condicionesExp + "AND V.CODEXPEDICION = 0 "

        Else
            ' With no payment-type button checked, tipopago is 6 and no type clause is added, so
            ' all three sets are filtered only by the range clauses.
            Me.tipopago = 6
            Me.tipop = "TODOS"
        End If

        ' Only for expeditions: FlatRadioButton15 keeps those not yet in VENTASEXPEDICION,
        ' FlatRadioButton16 those already in it, and otherwise no clause is added.
        If Me.FlatRadioButton18.Checked Then
            If Me.FlatRadioButton15.Checked Then
                modal = 0
                modalidadExp = "PENDIENTE"
                condicionesExp = condicionesExp + "AND V.CODEXPEDICION NOT IN (SELECT CODEXPEDICION " + _
               " FROM VENTASEXPEDICION ) "
            ElseIf Me.FlatRadioButton16.Checked Then
                modal = 1
                modalidadExp = "FACTURADO"
                Me.condicionesExp = Me.condicionesExp + "AND V.CODEXPEDICION IN (SELECT CODEXPEDICION " + _
             " FROM VENTASEXPEDICION ) "
            Else
                modal = 3
                modalidadExp = "TODOS"

            End If
        End If

        ' Emptiness is judged on the visible Text, but the SQL uses FechaCadena. Example: dates
        ' 01/05 and 31/05 add "AND V.FECHAVENTA BETWEEN CAST('<from>' AS DATETIME) AND CAST('<to>'
        ' AS DATETIME) ", and the expedition and return strings get the same test on their own
        ' date column.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesExp = condicionesExp + "AND V.FECHAEXPEDICION BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesDev = condicionesDev + "AND V.FECHADEVOLUCION BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
            condicionesExp = condicionesExp + "AND V.FECHAEXPEDICION >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
            condicionesDev = condicionesDev + "AND V.FECHADEVOLUCION >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesExp = condicionesExp + "AND V.FECHAEXPEDICION <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesDev = condicionesDev + "AND V.FECHADEVOLUCION <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        ' Branch numbers are compared as strings, so 10 sorts before 9; one empty bound leaves
        ' that side open, as in the two blocks that follow.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Escapar(TextBox3.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Escapar(TextBox4.Text.Trim) & "' "
            condicionesExp = condicionesExp + "AND S.NUMSUCURSAL >= '" & Escapar(TextBox3.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Escapar(TextBox4.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND S.NUMSUCURSAL >= '" & Escapar(TextBox3.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Escapar(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Escapar(TextBox3.Text.Trim) & "' "
            condicionesExp = condicionesExp + "AND S.NUMSUCURSAL >= '" & Escapar(TextBox3.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND S.NUMSUCURSAL >= '" & Escapar(TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Escapar(TextBox4.Text.Trim) & "' "
            condicionesExp = condicionesExp + "AND S.NUMSUCURSAL <= '" & Escapar(TextBox4.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND S.NUMSUCURSAL <= '" & Escapar(TextBox4.Text.Trim) & "' "
        End If
        ' The payment-mode clause goes only into the sales and expedition strings; condicionesDev
        ' never gets it.
        If estado <> 3 Then
            condiciones = condiciones + "AND V.MODALIDADPAGO = " + CStr(estado)
            condicionesExp = condicionesExp + "AND V.MODALIDADPAGO = " + CStr(estado)
        End If
        ' The user filter also skips condicionesDev, and it uses the untrimmed text, unlike the
        ' other fields.
        If Not TextBox1.Text.Equals("") Then
            condiciones = condiciones & " AND U.DESUSUARIO = '" & Escapar(TextBox1.Text) & "'"
            condicionesExp = condicionesExp & " AND U.DESUSUARIO = '" & Escapar(TextBox1.Text) & "'"
        End If
        ' The cashbox number is matched exactly against C.NUMEROCAJA in all three strings.
        If Me.TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND C.NUMEROCAJA = '" & Escapar(Me.TextBox6.Text.Trim) & "' "
            condicionesExp = condicionesExp + "AND C.NUMEROCAJA = '" & Escapar(Me.TextBox6.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND C.NUMEROCAJA = '" & Escapar(Me.TextBox6.Text.Trim) & "' "
        End If
        ' Shift numbers use the same open-ended pattern as branches: both bounds give a range, one
        ' bound gives >= or <=.
        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND TU.NUMTURNO >= '" & Escapar(Me.TextBox7.Text.Trim) & "' AND TU.NUMTURNO <= '" & Escapar(Me.TextBox8.Text.Trim) & "' "
            Me.condicionesExp = Me.condicionesExp + "AND TU.NUMTURNO >= '" & Escapar(Me.TextBox7.Text.Trim) & "' AND TU.NUMTURNO <= '" & Escapar(Me.TextBox8.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND TU.NUMTURNO >= '" & Escapar(Me.TextBox7.Text.Trim) & "' AND TU.NUMTURNO <= '" & Escapar(Me.TextBox8.Text.Trim) & "' "
        End If
        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND TU.NUMTURNO >= '" & Escapar(Me.TextBox7.Text.Trim) & "' "
            Me.condicionesExp = Me.condicionesExp + "AND TU.NUMTURNO >= '" & Escapar(Me.TextBox7.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND TU.NUMTURNO >= '" & Escapar(Me.TextBox7.Text.Trim) & "' "
        End If
        If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND TU.NUMTURNO <= '" & Escapar(Me.TextBox8.Text.Trim) & "' "
            Me.condicionesExp = Me.condicionesExp + "AND TU.NUMTURNO <= '" & Escapar(Me.TextBox8.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND TU.NUMTURNO <= '" & Escapar(Me.TextBox8.Text.Trim) & "' "
        End If

        ' Client numbers also follow this pattern, with TextBox9 as the lower bound and TextBox2
        ' as the upper bound.
        If TextBox9.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & Escapar(TextBox9.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & Escapar(TextBox2.Text.Trim) & "' "
            condicionesExp = condicionesExp + "AND CL.NUMCLIENTE >= '" & Escapar(TextBox9.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & Escapar(TextBox2.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND CL.NUMCLIENTE >= '" & Escapar(TextBox9.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & Escapar(TextBox2.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & Escapar(TextBox9.Text.Trim) & "' "
            condicionesExp = condicionesExp + "AND CL.NUMCLIENTE >= '" & Escapar(TextBox9.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND CL.NUMCLIENTE >= '" & Escapar(TextBox9.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE <= '" & Escapar(TextBox2.Text.Trim) & "' "
            condicionesExp = condicionesExp + "AND CL.NUMCLIENTE <= '" & Escapar(TextBox2.Text.Trim) & "' "
            condicionesDev = condicionesDev + "AND CL.NUMCLIENTE <= '" & Escapar(TextBox2.Text.Trim) & "' "
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Same character filter as the branch boxes. The search joins CAJA with COBRADOR, so the list
    ''' shows collector number and name, while the chosen box's NUMEROCAJA is fetched separately
    ''' into Text and its key goes into Tag.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then TextBox7.Focus()
            If KeyAscii = 42 Then
                ' "C.CODEMPRESA =" is passed as an extra condition argument to Buscar_Tabla, the
                ' only search here that gets one.
                Call Buscar_Tabla("CAJA C INNER JOIN COBRADOR J ON C.CODCOBRADOR = J.CODCOBRADOR", "RTRIM(J.NUMCOBRADOR)+ ' ' +RTRIM(J.DESCOBRADOR)", "C.NUMCAJA", "C.NUMEROCAJA", "Buscar Caja", "C.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) Then
                    TextBox6.Tag = Campo_clave_tablas
                    ' Text gets NUMEROCAJA looked up by the returned key rather than
                    ' Campo_numero_tablas, so it matches the C.NUMEROCAJA clause in
                    ' ArmarCondicion.
                    TextBox6.Text = funcion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' As with TextBox1, the description goes into a throwaway Label and only the message is shown.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim la1 As New Label
        Call Mensaje(funcion.descripcion_rango(TextBox6, la1, "NUMEROCAJA", "CAJA", "NUMCAJA", EmpCodigo))
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    ''' <summary>
    ''' Validates the "from" shift against TURNO and fills Label11; the call also gets cmdMostrar,
    ''' as the currency check does.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, TextBox7, Label11, "CODTURNO", "TURNO", "DESTURNO", "NUMTURNO", EmpCodigo))
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' No StringCadena filter here; code 42 opens the shift search and fills TextBox7, its Tag and
    ''' Label11.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox8.Focus()
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TURNO", "DESTURNO", "CODTURNO", "NUMTURNO", "Buscar Turno", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, TextBox8, Label12, "CODTURNO", "TURNO", "DESTURNO", "NUMTURNO", EmpCodigo))
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter from the last shift box moves to cmdMostrar, the end of the Enter chain.
        If KeyAscii = Keys.Enter Then cmdMostrar.Focus()
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TURNO", "DESTURNO", "CODTURNO", "NUMTURNO", "Buscar Turno", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only the two client boxes mark arrow keys as Handled, which stops the key's default handling
    ''' after focus has moved.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub


    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub FlatRadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatRadioButton5.CheckedChanged

    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

End Class
End Namespace
