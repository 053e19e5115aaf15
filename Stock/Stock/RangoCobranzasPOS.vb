' Collects date, equipment and biller ranges for a report and runs one of three report routines
' picked by radio button. On load it styles the child controls, fills both dates with today and
' restores window state and gradient colours from ElriVo.xml beside the executable; on closing it
' writes the same keys back. Each equipment or biller box accepts "*" to open a lookup, checks its
' code against its table when focus leaves, and shows the description in a label. Pressing Show
' runs Validaciones, then ArmarCondicion builds the SQL filter in condiciones, then the chosen
' report routine.
Option Strict Off
Option Explicit On 
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System
Imports System.IO
Imports System.Xml


Namespace Stock
Partial Public Class RangoCobranzasPOS
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Its Validar_Tabla turns a typed equipment or biller number into its table code in the
    ''' Validated handlers, with 0 meaning not found.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter fragment rebuilt by ArmarCondicion on every Show click; it is empty when no range
    ''' box has text.
    ''' </summary>
    Dim condiciones As String
    ''' <summary>
    ''' Colour names recorded by ColorChanged and written to the RangoCobranzasPOSColor1 and
    ''' RangoCobranzasPOSColor2 keys when the form closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Codigo Panel Degradado "
    ''' <summary>
    ''' Refresh repaints the gradient with the new colour, and the two names are then kept so that
    ''' closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, _
        TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. LinearGradientBrush throws ArgumentException for a
    ''' rectangle of zero width or height, as when the form is minimised; the empty Catch absorbs
    ''' that and leaves the area unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim lgBrush As Brush
        Try
            lgBrush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, ClientRectangle)
        Catch
        Finally
            ' If the constructor threw, lgBrush is still Nothing and there is nothing to dispose.
            If lgBrush Is Nothing = False Then
                lgBrush.Dispose()
                lgBrush = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so a resize forces a full repaint to stretch it
    ''' over the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder, looking at "add" entries under
    ''' configuration/Usuario. A value of "1" maximises the window; any other value restores it.
    ''' </summary>
    Public Sub Configuraciones()
        Dim rutaacceso As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String = rutaacceso.Location
        Dim rutitanet As String = ruta
        rutitanet = Path.GetDirectoryName(ruta)
        ' The file must sit beside the assembly; if it is absent, Load throws and the exception
        ' surfaces in the Load handler.
        Dim myFile As New FileInfo(rutitanet & "\ElriVo.xml")
        Dim myDocument As New XmlDocument
        ' With no resolver, external DTDs or entities named in the file are not fetched while it
        ' loads.
        myDocument.XmlResolver = Nothing
        myDocument.Load(myFile.FullName)
        Dim myNode As XmlNode

        ' Each indexer returns the first child element with that name; if configuration or Usuario
        ' is missing the result is Nothing and the loop throws. Every add entry needs both key and
        ' value attributes, because .Value is read without a Nothing check.
        For Each myNode In myDocument("configuration")("Usuario")
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOS" Then
                    If myNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                ' Funcion.AColor reads both the colour names and the hex ARGB names written by ColorChanged.
                If myNode.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOSColor1" Then Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(myNode.Attributes.GetNamedItem("value").Value.ToString)
                If myNode.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOSColor2" Then Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(myNode.Attributes.GetNamedItem("value").Value.ToString)

            End If
        Next
    End Sub

    ''' <summary>
    ''' The order matters: controls are styled and handlers attached first, Limpiar fills the
    ''' defaults, Texto sets captions, and Configuraciones then applies the saved window state and
    ''' colours. The final Focus call overrides the TextBox5 focus set inside Limpiar, so the Show
    ''' button starts with focus.
    ''' </summary>
    Private Sub RangoCobranzasPOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads ElriVo.xml, rewrites the values of this form's three
    ''' keys and saves the whole document. Window state is stored as "1" when maximised and "0" for
    ''' any other state, minimised included.
    ''' </summary>
    Private Sub RangoCobranzasPOS_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim rutaacceso As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String = rutaacceso.Location
        Dim rutitanet As String = ruta
        rutitanet = Path.GetDirectoryName(ruta)
        Dim myFile As New FileInfo(rutitanet & "\ElriVo.xml")
        Dim myDocument As New XmlDocument
        myDocument.XmlResolver = Nothing
        myDocument.Load(myFile.FullName)
        Dim myNode As XmlNode

        For Each myNode In myDocument("configuration")("Usuario")
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOS" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        myNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        myNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                ' Color1 and Color2 are set only in ColorChanged, so the saved values are the last
                ' names picked while the form was open.
                If myNode.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOSColor1" Then myNode.Attributes.GetNamedItem("value").Value = Color1
                If myNode.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOSColor2" Then myNode.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' Save runs even when no key matched, and then it writes the document back unchanged.
        myDocument.Save(myFile.FullName)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, not controls nested inside group boxes or
    ''' panels. Every child gets the Salir handler, and children whose runtime type name is in one
    ''' of the lists get a font and colour from the TAMANO and CONCOLOR settings. The match uses the
    ''' short type name, so a subclass with a different name gets no styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcion As New Funcion.Funcion
        ' Each size setting is raised by a quarter point before the fonts are built.
        Dim tamano1coltxt As Single = TAMANO1 + 0.25
        Dim tamano2coltxt As Single = TAMANO2 + 0.25
        Dim tamano3coltxt As Single = TAMANO3 + 0.25
        Dim tamano4coltxt As Single = TAMANO4 + 0.25
        For Each subElControl As Control In elControl.Controls
            AddHandler subElControl.KeyPress, _
            New _
            System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
            If subElControl.GetType.Name = "TextBox" Or subElControl.GetType.Name = "RadioButton" Or subElControl.GetType.Name = "TxtConta" Or subElControl.GetType.Name = "FlatComboBox" _
            Or subElControl.GetType.Name = "CheckedListBox" Or subElControl.GetType.Name = "TxtMoneda" Then
                subElControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1coltxt, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The ColorRed, ColorGreen and ColorBlue results for CONCOLOR1 become the three
                ' components of an opaque colour.
                subElControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR1), funcion.ColorGreen(CONCOLOR1), funcion.ColorBlue(CONCOLOR1))
            End If
            If subElControl.GetType.Name = "Label" Or subElControl.GetType.Name = "GroupBox" Then
                subElControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano2coltxt, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                subElControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR2), funcion.ColorGreen(CONCOLOR2), funcion.ColorBlue(CONCOLOR2))
            End If
            If subElControl.GetType.Name = "CheckBox" Then
                subElControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1coltxt, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                subElControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR4), funcion.ColorGreen(CONCOLOR4), funcion.ColorBlue(CONCOLOR4))
            End If
            If subElControl.GetType.Name = "Button" Then
                subElControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano3coltxt, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                subElControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Attached to every direct child, so Escape (code 27) closes the form from any of them.
    ''' Setting e.Handled in a box's own KeyPress handler does not stop this handler from also
    ''' running.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Equipo"
        Label4.Text = "Hasta Equipo"
        Label5.Text = "Desde Facturador"
        Label6.Text = "Hasta Facturador"
        ToolTip1.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        ToolTip1.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Resets every criterion: both dates go to today, the equipment and biller boxes and their
    ''' description labels go empty, and the first report option is selected.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = funFecha()
        TextBox2.Text = funFecha()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        RadioButton1.Checked = True
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Returns today as a two-digit day, two-digit month and four-digit year separated by slashes,
    ''' the same dd/MM/yyyy shape the date boxes build while typing.
    ''' </summary>
    Private Function funFecha() As String
        Dim S As String
        S = Format(Now, "dd")
        S = S & "/" & Format(Now, "MM")
        S = S & "/" & Format(Now, "yyyy")
        funFecha = S
    End Function

#Region "Text Box Controles"

    '-- Textbox Fechas Desde y Hasta
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    TextBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Allowed characters are digits, slash, backspace, carriage return, space and asterisk.
        ' Any other key sets Keyascii to 0, and the check at the end marks it handled so it never
        ' reaches the box.
        Dim Cad As Object = "0123456789/" & vbBack & vbCr & " *"

        If InStr(Cad, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' A slash is added when the text is 2 or 5 characters long, so typing eight digits
            ' gives dd/MM/yyyy within MaxLength 10. For example, after "15" the next digit 0 gives
            ' "15/0". Backspace, Enter and a typed slash add nothing.
            If Keyascii >= 48 And Keyascii <= 57 And (TextBox1.Text.Length = 2 Or TextBox1.Text.Length = 5) Then
                TextBox1.AppendText("/")
            End If
            ' Enter moves to the Hasta date. The whole Enter chain runs TextBox5, TextBox6,
            ' TextBox3, TextBox4, TextBox1, TextBox2 and then the Show button.
            If Keyascii = 13 Then
                TextBox2.Focus()
            End If
            ' An asterisk replaces the whole text with today's date, and the asterisk itself is
            ' swallowed.
            If Keyascii = 42 Then
                TextBox1.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde", Nothing)
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same character filter and automatic slash as TextBox1; Enter ends the chain on the
    ''' Show button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    TextBox2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Dim Cad As Object = "0123456789/" & vbBack & vbCr & " *"

        If InStr(Cad, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii >= 48 And Keyascii <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If
            If Keyascii = 13 Then
                cmdMostrar.Focus()
            End If
            If Keyascii = 42 Then
                TextBox2.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta", Nothing)
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    '--Textbox Equipos POS Desde y Hasta
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
            TextBox3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Characters absent from StringCadena are dropped in the same way as in the date boxes.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox4.Focus()
            End If
            If Keyascii = 42 Then
                ' An asterisk opens the equipment lookup, and Campo_clave_tablas is checked after
                ' it returns. "0" leaves the box as it was; any other value puts the numeric key
                ' in Tag, the equipment number in Text and the description in Label9.
                Buscar_Tabla("EQUIPOSPOS", "DESEQUIPO", "CODEQUIPO", "NUMEQUIPO", "Buscar Equipos POS", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox3.Tag = Val(Campo_clave_tablas)
                    TextBox3.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox3, but it fills TextBox4 and Label10, and Enter wraps round to the Desde
    ''' date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    TextBox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox1.Focus()
            End If
            If Keyascii = 42 Then
                Buscar_Tabla("EQUIPOSPOS", "DESEQUIPO", "CODEQUIPO", "NUMEQUIPO", "Buscar Equipos POS", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox4.Tag = Val(Campo_clave_tablas)
                    TextBox4.Text = Campo_numero_tablas
                    Label10.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    '--Textbox Facturadores Desde y Hasta
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
            TextBox5.KeyPress
        ' No character filter applies here, unlike the equipment boxes; only Enter and asterisk
        ' are treated specially, and Keyascii is 0 only for a null character.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox6.Focus()
        End If
        If Keyascii = 42 Then
            ' Biller lookup, with the same result handling as the equipment lookup, filling
            ' TextBox5, its Tag and Label7.
            Buscar_Tabla("FACTURADOR", "DESFACTURADOR", "CODFACTURADOR", "NUMFACTURADOR", "Buscar Facturador POS", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(Campo_clave_tablas)
                TextBox5.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox5 for the Hasta biller, filling Label8; Enter moves on to the first equipment
    ''' box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    TextBox6.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox3.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("FACTURADOR", "DESFACTURADOR", "CODFACTURADOR", "NUMFACTURADOR", "Buscar Facturador POS", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    '-Textbox Fechas Desde y Hasta
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
            TextBox1.KeyDown
        ' The arrow keys move round a ring. Down goes TextBox1, TextBox2, TextBox5, TextBox6,
        ' TextBox3, TextBox4 and back to TextBox1, and Up walks the same ring backwards.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
            TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    '--Textbox equipos POS desde y hasta
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
            TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
            TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    '--Textbox Facturadores Desde y Hasta
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
            TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
            TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    '-Textbox Fechas Desde y Hasta
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            TextBox1.Validated
        ' An empty box is allowed and means no bound. Text that IsDate rejects is cleared and
        ' focus is sent back, so the user has to retype it.
        If TextBox1.Text.Trim <> "" Then
            If Not IsDate(TextBox1.Text) Then
                Mensaje("La fecha está mal escrita", Nothing)
                TextBox1.Text = ""
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            TextBox2.Validated
        If TextBox2.Text.Trim <> "" Then
            If Not IsDate(TextBox2.Text) Then
                Mensaje("La fecha está mal escrita", Nothing)
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub

    '-Textbox Equipos POS Desde y Hasta
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            TextBox3.Validated
        ' An empty box clears its description. Otherwise the typed number is turned into the table
        ' code stored in Tag, where 0 means not found; a valid code is then used to fetch the
        ' description for Label9.
        If TextBox3.Text.Trim = "" Then
            Label9.Text = ""
        Else
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODEQUIPO", "EQUIPOSPOS", "NUMEQUIPO", TextBox3.Text, EmpCodigo)
            ' Tag holds an Object, and with Option Strict Off this comparison with 0 is resolved
            ' at run time.
            If TextBox3.Tag = 0 Then
                Mensaje("Código de equipo no es válido...", Nothing)
                TextBox3.Focus()
                Label9.Text = ""
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESEQUIPO", "EQUIPOSPOS", "CODEQUIPO", CStr(TextBox3.Tag), EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox3_Validated for the Hasta equipment box and Label10.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            TextBox4.Validated
        If TextBox4.Text.Trim = "" Then
            Label10.Text = ""
        Else
            TextBox4.Tag = sentFuncion.Validar_Tabla("CODEQUIPO", "EQUIPOSPOS", "NUMEQUIPO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código de equipo no es válido...", Nothing)
                TextBox4.Focus()
                Label10.Text = ""
            Else
                Label10.Text = funcion.Descripcion_Tabla("DESEQUIPO", "EQUIPOSPOS", "CODEQUIPO", CStr(TextBox4.Tag), EmpCodigo)
            End If
        End If
    End Sub

    '-Textbox Facturadores Desde y Hasta
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            TextBox5.Validated
        If TextBox5.Text.Trim = "" Then
            Label7.Text = ""
        Else
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODFACTURADOR", "FACTURADOR", "NUMFACTURADOR", TextBox5.Text, EmpCodigo)
            If TextBox5.Tag = 0 Then
                Mensaje("Código de Facturador no es válido...", Nothing)
                TextBox5.Focus()
                Label7.Text = ""
            Else
                Label7.Text = funcion.Descripcion_Tabla("DESFACTURADOR", "FACTURADOR", "CODFACTURADOR", CStr(TextBox5.Tag), EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the Hasta biller box and Label8.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            TextBox6.Validated
        If TextBox6.Text.Trim = "" Then
            Label8.Text = ""
        Else
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODFACTURADOR", "FACTURADOR", "NUMFACTURADOR", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Código de Facturador no es válido...", Nothing)
                TextBox6.Focus()
                Label8.Text = ""
            Else
                Label8.Text = funcion.Descripcion_Tabla("DESFACTURADOR", "FACTURADOR", "CODFACTURADOR", CStr(TextBox6.Tag), EmpCodigo)
            End If
        End If
    End Sub

#End Region

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Nothing runs unless Validaciones passes. ArmarCondicion runs before the report call so that
    ''' condiciones reflects the boxes as they are now. RadioButton1 and RadioButton2 pick the first
    ''' two routines, and any other state falls through to InfCobranzasPOSFecha.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            If RadioButton1.Checked Then
                InfCobranzasPOS()
            Else
                If RadioButton2.Checked Then
                    InfCobranzasPOSEquipo()
                Else
                    InfCobranzasPOSFecha()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The checks run in the order biller, equipment, dates. The first failure shows a message,
    ''' focuses the box concerned and returns False. A pair is compared only when both ends are
    ''' filled, so one-sided ranges pass.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            ' The codes are compared as strings, not numbers, matching the quoted string
            ' comparisons that ArmarCondicion writes into the SQL.
            If TextBox5.Text.Trim > TextBox6.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox1.Text.Trim.Length <> 0 Or TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text.Trim.Length <> 0 Then
                Try
                    Try
                        ' With Option Strict Off the parsed Date is turned back into text, so the
                        ' box ends up holding the date in the current culture's short form. Text
                        ' that CDate cannot parse throws and lands in the Catch.
                        TextBox1.Text = CDate(TextBox1.Text)
                    Catch ex As Exception
                        Mensaje("La Fecha Desde esta mal escrita", Nothing)
                        TextBox1.Text = ""
                        TextBox1.Focus()
                        Return False
                    End Try
                Finally
                End Try
            End If
            If TextBox2.Text.Trim.Length <> 0 Then
                Try
                    TextBox2.Text = CDate(TextBox2.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita", Nothing)
                    TextBox2.Text = ""
                    TextBox2.Focus()
                    Return False
                End Try
            End If
        End If
        ' Equal dates pass; only a Hasta date earlier than the Desde date is rejected.
        If IsDate(TextBox1.Text.Trim) And IsDate(TextBox2.Text.Trim) Then
            If CDate(TextBox2.Text) < CDate(TextBox1.Text) Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                TextBox1.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each clause starts with AND and ends with a space, so the clauses chain one after another.
    ''' For each pair, both ends filled give a closed range, one end gives a one-sided bound, and
    ''' neither gives nothing. For example, biller boxes holding "3" and nothing yield "AND
    ''' F.NUMFACTURADOR &gt;= '3' ".
    ''' </summary>
    Public Sub ArmarCondicion()
        condiciones = ""
        ' The typed values pass through SinComillas before they are placed inside the quotes.
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND F.NUMFACTURADOR >= '" & SinComillas(TextBox5.Text.Trim) & "' " & "AND F.NUMFACTURADOR <= '" & SinComillas(TextBox6.Text.Trim) & "' "
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then condiciones = condiciones & "AND F.NUMFACTURADOR >= '" & SinComillas(TextBox5.Text.Trim) & "' "
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND F.NUMFACTURADOR <= '" & SinComillas(TextBox6.Text.Trim) & "' "
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND E.NUMEQUIPO >= '" & SinComillas(TextBox3.Text.Trim) & "' " & "AND E.NUMEQUIPO <= '" & SinComillas(TextBox4.Text.Trim) & "' "
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then condiciones = condiciones & "AND E.NUMEQUIPO >= '" & SinComillas(TextBox3.Text.Trim) & "' "
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND E.NUMEQUIPO <= '" & SinComillas(TextBox4.Text.Trim) & "' "
        ' BETWEEN includes both ends. The text cast is the date from the box written as yyyyMMdd.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND C.FECHAPROCESO BETWEEN CAST('" & Format(CDate(TextBox1.Text.Trim), "yyyyMMdd") & "' AS DATETIME) AND CAST('" & Format(CDate(TextBox2.Text.Trim), "yyyyMMdd") & "' AS DATETIME) "
        ' One-sided date bounds use >= or <= with the same yyyyMMdd cast. CDate here relies on
        ' Validaciones having already checked and rewritten the text.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then condiciones = condiciones & "AND C.FECHAPROCESO >= CAST('" & Format(CDate(TextBox1.Text.Trim), "yyyyMMdd") & "' AS DATETIME) "
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND C.FECHAPROCESO <= CAST('" & Format(CDate(TextBox2.Text.Trim), "yyyyMMdd") & "' AS DATETIME) "
    End Sub

    ''' <summary>
    ''' Doubles each single quote, so a value such as a'b becomes 'a''b' inside the SQL literal and
    ''' cannot end it early.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

End Class
End Namespace
