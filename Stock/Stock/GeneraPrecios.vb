' Generates a new price list, or updates an existing one, from a base list, a percentage, a
' rounding value, a currency and its quote. The user enters the target list in TextBox6. When it
' validates, the list's stored settings are copied into the form and the priority, currency and
' quote fields are locked. cmdGenerar and cmdActualizar set genact to 1 or 0 and call procesa,
' which checks the inputs and then runs INSERTA or modifica through generadorPrecios. Lookups
' opened with '*' return their result through Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas. The gradient colors are read from ElriVo.xml on load and written back
' on closing.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Xml
Imports System.Reflection
Imports System.IO

Namespace Stock
Partial Public Class GeneraPrecios
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object used to read a list's stored settings, insert a new price list and update
    ''' an existing one.
    ''' </summary>
    Dim generadorPrecios As New SentGeneraPrecio.GeneraPrecio
    ''' <summary>
    ''' Used by procesa to check for existing PRECIO rows; AsignarEventos declares its own local
    ''' instance with the same name.
    ''' </summary>
    Dim sentfuncion As New Funcion.Funcion
    ''' <summary>
    ''' Color names are captured in ColorChanged, and _Closing writes Color1 and Color2 back to
    ''' ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Mode flag read by procesa: 1 means generate (set by cmdGenerar), 0 means update (set by
    ''' cmdActualizar).
    ''' </summary>
    Dim genact As Integer
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Receives the stored settings of the selected list in AsignarDataBinds, and must already
    ''' exist when that runs because its rows are cleared first; texto creates it.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Decimal count chosen by DecimalMoneda for the quote field.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Gates VerificarDatos; it starts True, so validating a list code loads that list's stored
    ''' settings.
    ''' </summary>
    Dim CargarDatos As Boolean = True

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Repaints with the new colors, then keeps their names so the closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim bBrush As System.Drawing.Brush

        ' Any exception is swallowed, for example the one LinearGradientBrush raises for a
        ' zero-size rectangle when the client area is empty. The Finally block still disposes a
        ' brush that was created.
        Try
            bBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not bBrush Is Nothing Then
                bBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Refresh forces OnPaintBackground to rebuild the gradient over the new client size, since the
    ''' brush depends on ClientRectangle.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This reads ElriVo.xml from the folder of the executing assembly. The file must exist and
    ''' contain configuration/Usuario, and each "add" element there must carry a key attribute.
    ''' Otherwise loading the form throws. Children with other names, such as comments, are skipped.
    ''' </summary>
    Sub Configuraciones()


        Dim archivo As String
        Dim dire As String
        Dim a As Assembly
        Dim nomina As String

        ' The configuration file is looked up next to the executing assembly, not in the current
        ' working directory.
        a = System.Reflection.Assembly.GetExecutingAssembly()
        nomina = a.Location
        archivo = nomina

        dire = Path.GetDirectoryName(nomina)
        nomina = dire & "\ElriVo.xml"

        Dim CurrentFile As New FileInfo(nomina)
        Dim doc As New XmlDocument
        doc.Load(CurrentFile.FullName)
        Dim nodo As XmlNode
        ' Only the AccesoColor1 and AccesoColor2 keys are used: the first sets the top-left
        ' gradient color and the second the bottom-right one. Other keys are ignored.
        For Each nodo In doc("configuration")("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "AccesoColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "AccesoColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub



    ''' <summary>
    ''' Rereads ElriVo.xml, overwrites the value attribute of the same two color keys with Color1
    ''' and Color2, and saves the file in place. A missing file or missing configuration/Usuario
    ''' path makes closing throw, just as loading does.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim archivo As String
        Dim dire As String
        Dim a As Assembly
        Dim nomina As String

        a = System.Reflection.Assembly.GetExecutingAssembly()
        nomina = a.Location
        archivo = nomina

        dire = Path.GetDirectoryName(nomina)
        nomina = dire & "\ElriVo.xml"

        Dim CurrentFile As New FileInfo(nomina)
        Dim doc As New XmlDocument
        doc.Load(CurrentFile.FullName)
        Dim nodo As XmlNode


        For Each nodo In doc("configuration")("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "AccesoColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "AccesoColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Saving rewrites the whole document, so other entries under Usuario keep the values they
        ' had when the file was loaded just above.
        doc.Save(CurrentFile.FullName)

    End Sub

    ''' <summary>
    ''' Styles and wires only the direct children of elControl; the loop does not recurse, so
    ''' controls inside a GroupBox or panel are left untouched. Controls are matched by the exact
    ''' runtime type name, so a subclass with a different name gets no font or color.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentfuncion As New Funcion.Funcion
        Dim TAM1 As Single
        Dim TAM2 As Single
        Dim TAM3 As Single
        Dim TAM4 As Single

        ' Each font size is the matching TAMANO value plus a quarter point; for example, a TAMANO1
        ' of 8 gives 8.25-point text.
        TAM1 = TAMANO1 + 0.25
        TAM2 = TAMANO2 + 0.25
        TAM3 = TAMANO3 + 0.25
        TAM4 = TAMANO4 + 0.25

        Dim UnControl As System.Windows.Forms.Control
        ' Por cada control dentro del padre asignar evento
        For Each UnControl In elControl.Controls
            If (UnControl.GetType.Name = "TextBox" Or UnControl.GetType.Name = "RadioButton" Or UnControl.GetType.Name = "TxtConta" Or UnControl.GetType.Name = "ComboBox") Then
                UnControl.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' The foreground color is rebuilt from the red, green and blue parts that
                ' sentfuncion extracts from the configured CONCOLOR value.
                UnControl.ForeColor = System.Drawing.Color.FromArgb(sentfuncion.ColorRed(CONCOLOR1), sentfuncion.ColorGreen(CONCOLOR1), sentfuncion.ColorBlue(CONCOLOR1))
            End If

            If (UnControl.GetType.Name = "Label" Or UnControl.GetType.Name = "GroupBox") Then
                UnControl.Font = New Font("Microsoft Sans Serif", TAM2, FontStyle.Regular, GraphicsUnit.Point, 0)
                UnControl.ForeColor = System.Drawing.Color.FromArgb(sentfuncion.ColorRed(CONCOLOR2), sentfuncion.ColorGreen(CONCOLOR2), sentfuncion.ColorBlue(CONCOLOR2))
            End If

            If (UnControl.GetType.Name = "CheckBox") Then
                UnControl.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, 0)
                UnControl.ForeColor = System.Drawing.Color.FromArgb(sentfuncion.ColorRed(CONCOLOR4), sentfuncion.ColorGreen(CONCOLOR4), sentfuncion.ColorBlue(CONCOLOR4))
            End If

            If (UnControl.GetType.Name = "Button") Then
                UnControl.Font = New Font("Microsoft Sans Serif", TAM3, FontStyle.Regular, GraphicsUnit.Point, 0)
                UnControl.ForeColor = System.Drawing.Color.FromArgb(sentfuncion.ColorRed(CONCOLOR3), sentfuncion.ColorGreen(CONCOLOR3), sentfuncion.ColorBlue(CONCOLOR3))
            End If

            ' Every direct child, whatever its type, gets the Salir handler, so pressing Escape in
            ' any of them closes the form.
            AddHandler UnControl.KeyPress, New KeyPressEventHandler(AddressOf Salir)
            If UnControl.GetType.Name = "TxtConta" Then
                ' TxtConta controls take their mask from FORMATOCUENTA; the refresh makes the new
                ' mask appear at once.
                DirectCast(UnControl, TxtConta.TxtConta).Mask = FORMATOCUENTA
                UnControl.Refresh()
            End If

        Next

    End Sub

    ''' <summary>
    ''' Closes the form when the pressed key is Escape (character code 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        If intAscii = 27 Then Me.Close()

    End Sub

    Private Sub VerificarDatos()
        If CargarDatos Then
            AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored settings of the list whose internal code is in TextBox6.Tag and copies them
    ''' into the form. Bindings to a DataTable show its current row, the first one, so adding them
    ''' copies those values into the controls. The bindings are removed again at the end, so the
    ''' controls keep the values but later edits do not write back to the table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        ' Existing bindings must be removed first, because adding a second binding for the same
        ' property of a control throws.
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = generadorPrecios.DsRecorrerDescripcion(Val(TextBox6.Tag))

        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "SUCURSAL"))

        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRIORIDAD"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRIORIDAD"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRIORIDAD"))

        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "MONEDA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTABASE"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))

        TxtMoneda2.DataBindings.Add(New Binding("TEXT", dtDescripcion, "COTIZACION"))
        TxtMoneda1.DataBindings.Add(New Binding("TEXT", dtDescripcion, "PORCENTAJE"))
        TxtMoneda3.DataBindings.Add(New Binding("TEXT", dtDescripcion, "REDONDEO"))

        ' Passes the text that was just bound to TextoSQL, so each currency field's base value
        ' matches what is shown; the insert and update calls read that base value.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Removes every binding this form creates, from the form itself and from each bound control.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label4.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label6.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Resets the form to an empty entry state. Rounding starts at "0" rather than empty.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox3.Text = ""
        TextBox7.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label7.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda3.Text = "0"
        TxtMoneda2.Text = ""
        ' Clearing the shared lookup key keeps a stale lookup result from being treated as a new
        ' selection.
        Campo_clave_tablas = 0
        ' Unlocks the three fields that validating an existing list makes read-only.
        TextBox1.ReadOnly = False
        TextBox3.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        ' Presets the branch to the internal code that funcion.Validar_Tabla returns for branch
        ' number "001", while the visible branch text stays empty.
        TextBox5.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "001", EmpCodigo)
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Creates the two DataTables and sets the decimals of the percentage and rounding fields from
    ''' CANDECIMALESCANTIDAD. It must run before any list code is validated, because
    ''' AsignarDataBinds clears dtDescripcion.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label5.Text = "%"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' The order matters: controls are styled and wired first, then the fields are reset. The
    ''' tables are created after that, and the gradient colors are loaded last.
    ''' </summary>
    Private Sub GeneraPrecios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub


    ''' <summary>
    ''' Same pattern as the other code fields. A character that is not in StringCadena becomes 0 and
    ''' is swallowed. Enter (13) moves focus on, and '*' (42) opens a lookup, so '*' must be in
    ''' StringCadena or it is swallowed before the lookup check.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        ' Verifica si se ha pulsado una tecla valida, en caso negativo no se tiene en 
        ' cuenta dicha pulsación.

        If InStr(StringCadena, Chr(intAscii)) = 0 Then intAscii = 0

        If intAscii = 13 Then 'Introducir
            TextBox7.Focus()
        End If


        ' After Buscar_Tabla returns, a nonzero Campo_clave_tablas means a row was chosen; its
        ' code, number and description fill the Tag, text and label. The '*' itself is always
        ' suppressed.
        If (intAscii = 42) Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Listas de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If intAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The branch lookup fills TextBox5 and Label31; Enter moves on to the priority field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        ' Verifica si se ha pulsado una tecla valida, en caso negativo no se tiene en 
        ' cuenta dicha pulsación.

        If InStr(StringCadena, Chr(intAscii)) = 0 Then intAscii = 0

        If intAscii = 13 Then 'Introducir
            TextBox1.Focus()
        End If


        If (intAscii = 42) Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If intAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The priority lookup fills TextBox1 and Label6; Enter skips the currency fields and goes to
    ''' the base list.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        ' Verifica si se ha pulsado una tecla valida, en caso negativo no se tiene en 
        ' cuenta dicha pulsación.

        If InStr(StringCadena, Chr(intAscii)) = 0 Then intAscii = 0

        If intAscii = 13 Then 'Introducir
            TextBox7.Focus()
        End If


        If (intAscii = 42) Then
            Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Prioridad de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If intAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The base-list lookup joins each list to its currency, so the chooser can show the currency
    ''' description in an extra "Moneda" column.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        ' Verifica si se ha pulsado una tecla valida, en caso negativo no se tiene en 
        ' cuenta dicha pulsación.

        If InStr(StringCadena, Chr(intAscii)) = 0 Then intAscii = 0

        If intAscii = 13 Then 'Introducir
            TxtMoneda1.Focus()
        End If


        If (intAscii = 42) Then
            Buscar_Tabla("TIPOLISTA L LEFT OUTER JOIN MONEDA M ON L.CODMONEDA = M.CODMONEDA ", "L.DESLISTA", "L.CODLISTA", "L.NUMLISTA", "Listas de Precios Base", "L.CODEMPRESA = ", "", "", "ISNULL(RTRIM(DESMONEDA), '')", "Moneda", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If intAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The currency lookup fills TextBox3 and Label4; Enter goes to the quote field.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        ' Verifica si se ha pulsado una tecla valida, en caso negativo no se tiene en 
        ' cuenta dicha pulsación.

        If InStr(StringCadena, Chr(intAscii)) = 0 Then intAscii = 0

        If intAscii = 13 Then 'Introducir
            TxtMoneda2.Focus()
        End If


        If (intAscii = 42) Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If intAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only filters characters; Enter jumps to the update button.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        ' Verifica si se ha pulsado una tecla valida, en caso negativo no se tiene en 
        ' cuenta dicha pulsación.

        If InStr(StringCadena, Chr(intAscii)) = 0 Then intAscii = 0

        If intAscii = 13 Then 'Introducir
            cmdActualizar.Focus()
        End If


        If intAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' On Enter, focus goes to cmdGenerar if TextBox6 is editable, and otherwise to cmdActualizar.
    ''' </summary>
    Private Sub Txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        ' Verifica si se ha pulsado una tecla valida, en caso negativo no se tiene en 
        ' cuenta dicha pulsación.

        If InStr(StringCadena, Chr(intAscii)) = 0 Then intAscii = 0

        If intAscii = 13 Then 'Introducir
            If Not TextBox6.ReadOnly Then
                cmdGenerar.Focus()
            Else
                cmdActualizar.Focus()
            End If
        End If

        If intAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only filters characters; Enter moves to the percentage field.
    ''' </summary>
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)

        ' Verifica si se ha pulsado una tecla valida, en caso negativo no se tiene en 
        ' cuenta dicha pulsación.

        If InStr(StringCadena, Chr(intAscii)) = 0 Then intAscii = 0

        If intAscii = 13 Then 'Introducir
            TxtMoneda1.Focus()
        End If

        If intAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow keys walk a cycle: TextBox6, TextBox7, TxtMoneda1, TxtMoneda3 and back to
    ''' TextBox6, with Up going the reverse way. The branch, priority, currency and quote fields
    ''' lead into this cycle.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox7.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox1.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Else
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
            Case Else
        End Select
    End Sub

    Private Sub Txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
            Case Else
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' After the list code is checked, a non-empty code switches the form to update mode. Stored
    ''' settings load first, then the update button is enabled and priority, currency and quote are
    ''' locked. An empty code leaves the form as it was.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdlimpiar, TextBox6, Label30, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo), WinPopup1)
        If TextBox6.Text = "" Then Exit Sub
        VerificarDatos()

        cmdActualizar.Enabled = True
        TextBox1.ReadOnly = True
        TextBox3.ReadOnly = True
        TxtMoneda2.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Checks the branch number against SUCURSAL for the company and shows the result message.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdlimpiar, TextBox5, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdlimpiar, TextBox1, Label6, "CODPRIORIDAD", "PRECIOPRIORIDAD", "DESPRIORIDAD", "NUMPRIORIDAD", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdlimpiar, TextBox7, Label7, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' After the currency is checked, its decimal count is set before today's quote is fetched, so
    ''' the quote is shown with the right decimals.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdlimpiar, TextBox3, Label4, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        DecimalMoneda()
        MonedaCotizacion()
    End Sub


    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        genact = 1
        procesa()
    End Sub

    Private Sub cmdActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualizar.Click
        genact = 0
        procesa()

    End Sub
    ''' <summary>
    ''' Each check runs in order; the first one that fails shows a message, focuses the field and
    ''' stops. Only then does the mode choose between a confirmed update and a fresh insert.
    ''' </summary>
    Private Sub procesa()
        Dim frm As New frmMensaje
        If TextBox6.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una lista de precio", Nothing)
            TextBox6.Focus()
            Exit Sub
        End If

        If TextBox7.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una lista de precio base", Nothing)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox3.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una moneda", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el porcentaje a ser aplicado sobre el precio base", Nothing)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        ' In generate mode a percentage that Val reads as 0 stops the run; update mode accepts a
        ' zero percentage.
        If Val(TxtMoneda1.Text) = 0 And genact = 1 Then
            Mensaje("Ingrese una cotización", Nothing)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text.Trim.Length = 0 Then
            Mensaje("Ingrese la cantidad de decimales", Nothing)
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' The rounding value may be at most 5: 5 passes and 6 is rejected.
        If Val(TxtMoneda3.Text) > 5 Then
            Mensaje("La cantidad de decimales no puede ser mayor a 5", Nothing)
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If genact = 0 Then
            frm.lblMensaje.Text = "Desea Actualizar los Precios?"


            frm.ShowDialog()

            ' Only an explicit Yes in the confirmation dialog runs the update; any other result
            ' does nothing.
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                modifica()
            End If

            frm.Dispose()

        ElseIf genact = 1 Then

            ' Generation is refused if PRECIO already has rows for this list and company.
            ' CLng(Val(...)) turns the list's internal code held in Tag into a plain integer.
            If sentfuncion.Validar_NumCodigo("codlista", "PRECIO", "CODLISTA=" + CLng(Val(TextBox6.Tag)).ToString() + " AND CODEMPRESA=", EmpCodigo) Then
                Mensaje("Ya se generó la lista " + TextBox6.Text, Nothing)
                TextBox6.Focus()
                Exit Sub
            End If
            INSERTA()

        End If
    End Sub

    ''' <summary>
    ''' The quote field is cleared first, so a failed or empty lookup leaves it blank and triggers
    ''' the warning in Finally.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            TxtMoneda2.TextoSQL("")
            Dim MyDsMo As New DataSet
            ' Asks for the quotes for the company, the currency's internal code in TextBox3.Tag
            ' and today's short date.
            MyDsMo = funcion.Moneda_Cotizacion(EmpCodigo, TextBox3.Tag, Now.ToShortDateString)
            TxtMoneda2.DataBindings.Clear()
            ' Binding to Table.Cotizacion1Venta copies the sale quote of the first returned row
            ' into the field; the binding is removed at once so it does not stay tied to the
            ' dataset.
            TxtMoneda2.DataBindings.Add(New Binding("Text", MyDsMo, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)


        Catch
        Finally

            ' Runs even after a swallowed exception, so the user is always asked to type a quote
            ' when none was found.
            If TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Today.ToString + " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' A currency whose DECIMALES value is 0 gets a quote with no decimals. Any other stored value
    ''' uses CANDECIMALESIMPORTE rather than the stored count, so a stored 2 or 3 gives the same
    ''' result.
    ''' </summary>
    Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox3.Text, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda2.TxtMonedaDecimales = canDecimales
    End Sub

    ''' <summary>
    ''' Internal codes come from the Tags through Val, and amounts come from the base values of the
    ''' currency fields. On success the form is reset for the next list; on failure the entries are
    ''' kept so the user can retry.
    ''' </summary>
    Private Sub INSERTA()

        If generadorPrecios.Insertar(UsuCodigo, EmpCodigo, Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox5.Tag), TxtMoneda2.TxtMonedaBase, Val(TextBox7.Tag), Val(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda3.TxtMonedaBase) = True Then
            Mensaje("Actualizaciones realizadas correctamente", Nothing)
            Limpiar()
            TextBox6.Focus()

        Else
            Mensaje("Ha ocurrido un error al realizar las actualizaciones", Nothing)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The priority is not sent, which fits update mode, where that field is locked. Success and
    ''' failure are handled as in INSERTA.
    ''' </summary>
    Private Sub modifica()


        If generadorPrecios.ActualizarPrecio(UsuCodigo, EmpCodigo, Val(TextBox6.Tag), Val(TextBox5.Tag), TxtMoneda2.TxtMonedaBase, Val(TextBox7.Tag), Val(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda3.TxtMonedaBase) = True Then
            Mensaje("Actualizaciones realizadas correctamente", Nothing)
            Limpiar()
            TextBox6.Focus()
        Else
            Mensaje("Ha ocurrido un error al realizar las actualizaciones", Nothing)
            Exit Sub
        End If
    End Sub

    Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Up goes back to the branch field; Down skips the currency fields and goes to the base list.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
            Case Else
        End Select

    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub
End Class
End Namespace
