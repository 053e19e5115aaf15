' Collects filter ranges for a sales report and validates and describes them as the user types.
' The ranges cover branch, sale number, voucher type, payment condition, sale date, sale kind and
' sort order. cmdMostrar turns them into an SQL condition fragment in form fields, then calls
' infFacturasAnuladas. Load styles the controls, defaults the fields, sets captions, reads window
' state and colours from ElriVo.xml, then loads the default currency and rate; Closing writes
' state and colours back. Option Compare Text makes every = and > between strings here
' case-insensitive, including XML key and combo item matches.
Option Compare Text

Namespace stock
Partial Public Class RangoFacturasPendientesconCondicion
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Rebuilt from empty on each ArmarCondicion call. Every clause added starts with " AND ", so
    ''' an empty string means no range filter was filled.
    ''' </summary>
    Dim condiciones As String = ""
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml by the Closing handler.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Holds ", " followed by a column name, set by ArmarCondicion. It keeps its previous value
    ''' when ComboBox1's selected item matches none of the three known texts.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Either " Asc" or " Desc", taken from CheckBox1 in ArmarCondicion.
    ''' </summary>
    Dim ascendente As String
    ''' <summary>
    ''' DesTipoVta and HasTipoVta form a lower and upper bound chosen from CheckedListBox2: index 0
    ''' gives 0..0, index 1 gives 1..1 and index 2 gives 0..1.
    ''' </summary>
    Dim DesTipoVta As Integer
    Dim HasTipoVta As Integer
    ''' <summary>
    ''' Set by DecimalMoneda to either 0 or CANDECIMALESIMPORTE, depending on the DECIMALES value of
    ''' the currency in TextBox7.
    ''' </summary>
    Dim canDecimales As Integer

    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. The names are kept so Closing can save
    ''' them and Configuraciones can restore them through Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of calling the base method. Exceptions are swallowed, for instance when
    ''' LinearGradientBrush rejects a zero-size client rectangle such as a minimized window.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim CepilloDegrade As Brush
        Try
            CepilloDegrade = New System.Drawing.Drawing2D.LinearGradientBrush _
                (Me.ClientRectangle, _
                 Me.TopLeftColor.Color, _
                 Me.BottomRightColor.Color, _
                 System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(CepilloDegrade, Me.ClientRectangle)
        Catch Exce As Exception
        Finally
            ' The brush is still Nothing when its constructor threw, so the check keeps Dispose
            ' from running on an unassigned brush.
            If Not CepilloDegrade Is Nothing Then CepilloDegrade.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executing assembly's folder. It expects configuration/Usuario
    ''' holding add elements with key and value. A missing file, section or attribute throws, and
    ''' Load does not catch it.
    ''' </summary>
    Sub Configuraciones()

        Dim myAssembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly() ' Get the current assembly 
        Dim myAssemblyName As String = myAssembly.Location 'Get the path of the assembly 
        Dim myDirectory = myAssemblyName ' Get the path of the application 
        myDirectory = System.IO.Path.GetDirectoryName(myAssemblyName) ' Get the directory location of the application 
        Dim Arch As New System.IO.FileInfo(myDirectory & "\ElriVo.xml") 'Get the file 
        'Load the XML file using the XmlDocument object 
        Dim xNombre As New Xml.XmlDocument
        xNombre.Load(Arch.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In xNombre("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Each add node is tested against all three keys. A value of "1" maximizes the
                ' form and any other value leaves it normal. Key matching is case-insensitive
                ' because of Option Compare Text.
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasPendientesconCondicion" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then Me.WindowState = FormWindowState.Maximized Else Me.WindowState = FormWindowState.Normal
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasPendientesconCondicionColor1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasPendientesconCondicionColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Styles and hooks only the direct children of the control passed in; it does not recurse into
    ''' containers. Controls are matched by their exact runtime type name, so a derived control with
    ''' another class name is left untouched. Font sizes are the configured TAMANO values plus a
    ''' quarter point. Colours are built from the CONCOLOR values split into red, green and blue by
    ''' Funcion.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcionColor As New Funcion.Funcion
        Dim Tam1 As Single = TAMANO1 + 0.25
        Dim Tam2 As Single = TAMANO2 + 0.25
        Dim Tam3 As Single = TAMANO3 + 0.25
        Dim Tam4 As Single = TAMANO4 + 0.25
        For Each ctl As Control In elControl.Controls
            ' Salir runs in addition to any KeyPress handler declared with Handles below, so
            ' Escape closes the form from any of these controls.
            AddHandler ctl.KeyPress, AddressOf Salir

            ' Text inputs get Tam1 and CONCOLOR1, labels and group boxes Tam2 and CONCOLOR2, check
            ' boxes Tam1 and CONCOLOR4, and buttons Tam3 and CONCOLOR3.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Or ctl.GetType.Name = "CheckedListBox" Or ctl.GetType.Name = "TxtMoneda" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(funcionColor.ColorRed(CONCOLOR1), funcionColor.ColorGreen(CONCOLOR1), funcionColor.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(funcionColor.ColorRed(CONCOLOR2), funcionColor.ColorGreen(CONCOLOR2), funcionColor.ColorBlue(CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(funcionColor.ColorRed(CONCOLOR4), funcionColor.ColorGreen(CONCOLOR4), funcionColor.ColorBlue(CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(funcionColor.ColorRed(CONCOLOR3), funcionColor.ColorGreen(CONCOLOR3), funcionColor.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Code 27 is Escape. Closing the form also runs the Closing handler, which saves the
        ' window settings.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' A message of "0" shows nothing. This lets TextBox7_Validated pass its lookup result
        ' straight in.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Resets every input and description, refills ComboBox1 and defaults both date fields to
    ''' today. Items.Clear before cargarcombobox1 keeps the three order texts from being added twice
    ''' on a second call. CheckedListBox2 needs at least three items for the index 2 calls.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox11.Text = ""
        TextBox8.Text = ""
        TextBox10.Text = ""
        TxtMoneda1.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        ComboBox1.Text = ""
        ComboBox1.Items.Clear()
        cargarcombobox1()
        CheckedListBox2.SetItemChecked(2, True)
        ' Setting SelectedIndex raises CheckedListBox2_SelectedIndexChanged, which unchecks the
        ' others so only item 2 stays checked. ArmarCondicion then gets DesTipoVta 0 and
        ' HasTipoVta 1.
        CheckedListBox2.SelectedIndex = 2

        TextBox3.Text = funFecha()
        TextBox4.Text = funFecha()
    End Sub
    Public Sub Texto()
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label1.Text = "Desde Numero"
        Label2.Text = "Hasta Numero"
        Label3.Text = "Desde Fecha de Movimiento"
        Label4.Text = "Hasta Fecha de Movimiento"
        Label5.Text = "Hasta Tipo de Comprobante"
        Label6.Text = "Desde Tipo de Comprobante"
        Label7.Text = "Moneda"
        Label8.Text = "Cotización"
        CheckBox1.Text = "Orden Descendente"
        ' Needs the items that Limpiar added. With Sorted on, index 0 is "Orden Numero Factura",
        ' so the default sort column is NUMVENTA.
        ComboBox1.SelectedIndex = 0
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
    End Sub
    ''' <summary>
    ''' Builds a two-digit day, two-digit month and four-digit year joined by "/" from three
    ''' separate Format calls on Now. Used for the date defaults and the '*' shortcut.
    ''' </summary>
    Private Function funFecha() As String
        Dim fech As String
        fech = Format(Now, "dd")
        fech = fech & "/" & Format(Now, "MM")
        fech = fech & "/" & Format(Now, "yyyy")
        Return fech
    End Function
    ''' <summary>
    ''' The order matters. Texto must follow Limpiar because it selects an item Limpiar adds.
    ''' MonedaPredeterminada runs last because MonedaCotizacion reads the date that Limpiar put in
    ''' TextBox4. Exceptions from Configuraciones are not caught here.
    ''' </summary>
    Private Sub RangoFacturasPendientesconCondicion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        Call MonedaPredeterminada()
        Me.cmdMostrar.Focus()
    End Sub
    ''' <summary>
    ''' Reloads ElriVo.xml, overwrites the three form values and saves the whole file. Only add
    ''' nodes that already exist are updated; a missing key is not created. Any state other than
    ''' Maximized, minimized included, is stored as "0".
    ''' </summary>
    Private Sub RangoFacturasPendientesconCondicion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly() ' Get the current assembly 
        Dim myAssemblyName As String = myAssembly.Location 'Get the path of the assembly 
        Dim myDirectory = myAssemblyName ' Get the path of the application 
        myDirectory = System.IO.Path.GetDirectoryName(myAssemblyName) ' Get the directory location of the application 
        Dim Arch As New System.IO.FileInfo(myDirectory & "\ElriVo.xml") 'Get the file 
        'Load the XML file using the XmlDocument object 
        Dim xNombre As New Xml.XmlDocument
        xNombre.Load(Arch.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In xNombre("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasPendientesconCondicion" Then
                    If Me.WindowState = FormWindowState.Maximized Then nodo.Attributes.GetNamedItem("value").Value = "1" Else nodo.Attributes.GetNamedItem("value").Value = "0"
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasPendientesconCondicionColor1" Then nodo.Attributes.GetNamedItem("value").Value = Color1
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasPendientesconCondicionColor2" Then nodo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        'Save the new configuration 
        xNombre.Save(Arch.FullName)
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        ' The arrow keys walk a fixed chain. Down goes TextBox4, TextBox1, TextBox10, TextBox9,
        ' TextBox2, TextBox5, TextBox6, TextBox11, TextBox8, and separately TextBox7, TxtMoneda1,
        ' TextBox3, TextBox4; Up walks the same chain backwards.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter follows the entry order TextBox1, TextBox10, TextBox9, TextBox2, TextBox5,
        ' TextBox6, TextBox11, TextBox8, TextBox7, TxtMoneda1, TextBox3, TextBox4, ComboBox1,
        ' cmdMostrar.
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        ' Across these handlers, KeyAscii 0 marks a key to swallow, so setting Handled keeps the
        ' character out of the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        ' '*' (42) opens the branch lookup. A nonzero Campo_clave_tablas afterwards counts as a
        ' selection: the key goes to Tag, the number to Text and the description to Label19.
        ' KeyAscii is then zeroed so '*' is never typed, even when nothing was chosen.
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim vOk As Object
        ' Only digits, '/', backspace, Enter and '*' are let through; any other key is zeroed and
        ' swallowed below.
        vOk = "0123456789/" & Chr(8) & vbCr & "*"


        If InStr(vOk, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' Inserts the separator automatically. With "12" in the box, typing 3 first appends
            ' "/" to give "12/", then the 3 goes in as "12/3"; the same happens at length 5. The
            ' slash goes at the end of the text, not at the caret.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox3.Text.Length = 2 Or TextBox3.Text.Length = 5) Then
                TextBox3.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
            ' KeyAscii is still 42 here, so Handled is set directly to keep '*' out of the
            ' replaced text.
            If KeyAscii = 42 Then   '*
                TextBox3.Text = funFecha()
                Call Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim vOk As Object
        vOk = "0123456789/" & Chr(8) & vbCr & "*"

        If InStr(vOk, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox4.Text.Length = 2 Or TextBox4.Text.Length = 5) Then
                TextBox4.AppendText("/")
            End If

            If KeyAscii = 13 Then
                ' Enter leaves the date fields for the sort combo, whose own Enter moves on to
                ' cmdMostrar.
                ComboBox1.Focus()
            End If
            If KeyAscii = 42 Then
                TextBox4.Text = funFecha()
                Call Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the default currency through sentFuncion.Predeterminado and binds its description,
    ''' number and key to the first row of "Table". DataBindings.Clear comes first because binding
    ''' the same property twice throws. Any failure is swallowed, and the Finally block reports a
    ''' missing currency when TextBox7 ends up empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds1 As New DataSet
            ds1 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()

            Label15.DataBindings.Add(New Binding("Text", ds1, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", ds1, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", ds1, "Table.CODMONEDA"))

            ' Both calls read TextBox7's Text and Tag, so they must follow the bindings above.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox7.Text = "" Then
                Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the rate for the currency key in TextBox7.Tag at the Hasta date in TextBox4. Adding
    ''' the binding and clearing it at once copies Cotizacion1Venta into the text a single time and
    ''' leaves the box unbound for editing. Converting the text to Decimal throws on empty or
    ''' non-numeric text; Catch then blanks the box, so Finally shows the missing-rate message.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds1 As New DataSet
            ds1 = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox7.Tag), TextBox4.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds1, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Dim importe As Decimal
            importe = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch
            TxtMoneda1.Text = ""
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & TextBox4.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub DecimalMoneda()
        ' The input's own decimal count depends on the company-wide DecimalPrincipal flag.
        ' canDecimales depends separately on the chosen currency's DECIMALES value.
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CType(CANDECIMALESIMPORTE, Integer)
        End If
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            ' A description lookup result of "0" is treated as not found and clears the label; the
            ' same pattern is used for every description field below.
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo, True)
            If Label18.Text = "0" Then Label18.Text = ""
        Else
            Label18.Text = ""
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox10.Text, EmpCodigo, True)
            If Label19.Text = "0" Then Label19.Text = ""
        Else
            Label19.Text = ""
        End If
        ' The order check runs only when both branch bounds are filled. Numeric text is compared
        ' with Val because a text comparison would put "10" before "9"; with "10" and "9" the
        ' numeric branch finds 10 > 9, shows the message and sends focus back to TextBox1.
        If TextBox1.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox1.Text) And IsNumeric(TextBox10.Text)) Then
                If TextBox1.Text > TextBox10.Text Then
                    Me.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            Else
                If Val(TextBox1.Text) > Val(TextBox10.Text) Then
                    Me.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Turns whitespace-only input into empty text, because ArmarCondicion tests the untrimmed
        ' length and would otherwise add a bound.
        If TextBox2.Text.Trim = "" Then
            TextBox2.Text = ""
        Else

        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim = "" Then
            TextBox9.Text = ""
        Else

        End If
    End Sub
    ''' <summary>
    ''' Checks that the Desde date parses and is not after the Hasta date. On either failure it
    ''' shows a message and returns focus here.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim <> "" Then
            If Not IsDate(Me.TextBox3.Text) Then
                Call Mensaje("No ha ingresado una fecha correcta")
                TextBox3.Focus()
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 Then
            Try
                Dim fecha1 As Date
                fecha1 = CType(TextBox3.Text, Date)
                ' Assigning the Date back to Text rewrites the input in the current culture's
                ' short date format. That rewritten text is what ArmarCondicion later places in
                ' the SQL.
                TextBox3.Text = fecha1
                If TextBox4.Text.Trim.Length <> 0 Then
                    If CType(Me.TextBox4.Text, Date) < CType(TextBox3.Text, Date) Then
                        Call Mensaje("La fecha desde debe ser menor")
                        TextBox3.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita")
                TextBox3.Focus()
            Finally

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Mirrors TextBox3_Validated for the Hasta date and its relation to the Desde date.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            If Not IsDate(Me.TextBox4.Text) Then
                Call Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
            End If
        End If
        If TextBox4.Text.Trim.Length <> 0 Then
            Try
                Dim fecha1 As Date
                fecha1 = CType(TextBox4.Text, Date)
                TextBox4.Text = fecha1
                If TextBox3.Text.Trim.Length <> 0 Then
                    If CType(Me.TextBox3.Text, Date) > CType(TextBox4.Text, Date) Then
                        Call Mensaje("La fecha Hasta debe ser mayor")
                        TextBox4.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita")
                TextBox4.Focus()
            End Try
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo, True)
            If Label13.Text = "0" Then Label13.Text = ""
        Else
            Label13.Text = ""
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length > 0 Then
            Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox6.Text, EmpCodigo, True)
            If Label14.Text = "0" Then Label14.Text = ""
        Else

            Label14.Text = ""
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The dependent-code check's string result goes straight to Mensaje, where "0" shows
        ' nothing. A filled currency refreshes its decimals and rate. An emptied currency reloads
        ' the default.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox7, Label15, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox7.Text.Trim() <> "" Then
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Else
            Call MonedaPredeterminada()
        End If
    End Sub
    ''' <summary>
    ''' Makes the list behave as single choice: every item is unchecked, then only the selected one
    ''' is checked again.
    ''' </summary>
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
        Dim i, j As Integer
        j = CheckedListBox2.SelectedIndex
        For i = 0 To CheckedListBox2.Items.Count - 1
            CheckedListBox2.SetItemChecked(i, False)
        Next i
        CheckedListBox2.SetItemChecked(j, True)
    End Sub
    Private Sub cargarcombobox1()
        ' ArmarCondicion compares SelectedItem against these exact texts, so renaming one here
        ' needs the same change there. Sorted reorders the items alphabetically.
        ComboBox1.Text = ""
        ComboBox1.Items.Add("Orden Numero Factura")
        ComboBox1.Items.Add("Orden por Nombre Cliente")
        ComboBox1.Items.Add("Orden por Tipo de Comprobante")
        ComboBox1.Sorted = True
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion runs first so that condiciones, orden, ascendente and the sale-kind
        ' bounds are set before the report call.
        Call ArmarCondicion()
        Call infFacturasAnuladas()
    End Sub
    Private Function ComillasSQL(ByVal texto As String) As String
        ' Doubles single quotes so a value stays inside its SQL literal, e.g. O'Brien becomes
        ' O''Brien.
        Return Replace(texto, "'", "''")
    End Function
    Private Function NumeroSQL(ByVal texto As String) As String
        Dim numero As Decimal
        ' Parses with the invariant culture and falls back to 0 when parsing fails. For example,
        ' "1,234.5" yields "1234.5" and "abc" yields "0". Output always uses a dot as the decimal
        ' separator.
        If Not Decimal.TryParse(texto, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, numero) Then numero = 0
        Return numero.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Sub ArmarCondicion()
        condiciones = ""

        ' Each pair of inputs adds both bounds when both are filled, a single bound when only one
        ' is, and nothing when neither is. For example, branch "2" with an empty upper bound adds
        ' " AND S.NUMSUCURSAL >= '2' ". Branch, voucher type and condition values are quoted; sale
        ' numbers are not.
        If TextBox1.Text.Length > 0 And TextBox10.Text.Length > 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & ComillasSQL(Trim(TextBox1.Text)) & "' AND S.NUMSUCURSAL <= '" & ComillasSQL(Trim(TextBox10.Text)) & "' "
        If TextBox1.Text.Length = 0 And TextBox10.Text.Length > 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL <= '" & ComillasSQL(Trim(TextBox10.Text)) & "' "
        If TextBox1.Text.Length > 0 And TextBox10.Text.Length = 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & ComillasSQL(Trim(TextBox1.Text)) & "' "

        If TextBox9.Text.Length > 0 And TextBox2.Text.Length > 0 Then condiciones = condiciones & " AND V.NUMVENTA >= " & NumeroSQL(Trim(TextBox9.Text)) & " AND V.NUMVENTA <= " & NumeroSQL(Trim(TextBox2.Text))
        If TextBox9.Text.Length = 0 And TextBox2.Text.Length > 0 Then condiciones = condiciones & " AND V.NUMVENTA <= " & NumeroSQL(Trim(TextBox2.Text))
        If TextBox9.Text.Length > 0 And TextBox2.Text.Length = 0 Then condiciones = condiciones & " AND V.NUMVENTA >= " & NumeroSQL(Trim(TextBox9.Text))


        If TextBox5.Text.Length > 0 And TextBox6.Text.Length > 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & ComillasSQL(Trim(TextBox5.Text)) & "' AND TC.NUMTIPOCOMPRO <= '" & ComillasSQL(Trim(TextBox6.Text)) & "' "
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length > 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO <= '" & ComillasSQL(Trim(TextBox6.Text)) & "' "
        If TextBox5.Text.Length > 0 And TextBox6.Text.Length = 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & ComillasSQL(Trim(TextBox5.Text)) & "' "

        If TextBox11.Text.Length > 0 And TextBox8.Text.Length > 0 Then condiciones = condiciones & " AND CP.NUMCONDICION >= '" & ComillasSQL(Trim(TextBox11.Text)) & "' AND CP.NUMCONDICION <= '" & ComillasSQL(Trim(TextBox8.Text)) & "' "
        If TextBox11.Text.Length = 0 And TextBox8.Text.Length > 0 Then condiciones = condiciones & " AND CP.NUMCONDICION <= '" & ComillasSQL(Trim(TextBox8.Text)) & "' "
        If TextBox11.Text.Length > 0 And TextBox8.Text.Length = 0 Then condiciones = condiciones & " AND CP.NUMCONDICION >= '" & ComillasSQL(Trim(TextBox11.Text)) & "' "

        ' BETWEEN includes both dates. The text goes into CAST exactly as shown in the box, after
        ' its quotes are doubled.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & ComillasSQL(TextBox3.Text.Trim) & "' AS DATETIME) AND CAST('" & ComillasSQL(TextBox4.Text.Trim) & "' AS DATETIME) "
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & ComillasSQL(TextBox3.Text.Trim) & "'AS DATETIME) "
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & ComillasSQL(TextBox4.Text.Trim) & "' AS DATETIME) "

        ' A SelectedIndex outside 0 to 2 leaves both bounds at their previous values.
        If CheckedListBox2.SelectedIndex = 0 Then
            DesTipoVta = 0
            HasTipoVta = 0
        End If
        If CheckedListBox2.SelectedIndex = 1 Then
            DesTipoVta = 1
            HasTipoVta = 1
        End If
        If CheckedListBox2.SelectedIndex = 2 Then
            DesTipoVta = 0
            HasTipoVta = 1
        End If

        If ComboBox1.SelectedItem = "Orden Numero Factura" Then orden = ", NUMVENTA"
        If ComboBox1.SelectedItem = "Orden por Nombre Cliente" Then orden = ", APELLIDO"
        If ComboBox1.SelectedItem = "Orden por Tipo de Comprobante" Then orden = ", DESCOMPROBANTE"
        If CheckBox1.Checked = True Then
            ascendente = " Desc"
        Else
            ascendente = " Asc"
        End If
    End Sub
    ''' <summary>
    ''' Sets the shared search fields before showing BuscarCodigo modally. Campo_clave_tablas is
    ''' reset to 0 first, so a cancelled dialog leaves 0 and only an OK result copies CodBuscar. The
    ''' dialog is disposed only after its result has been read.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim f As BuscarCodigo
        Dim ResultadoBusqueda As parametros

        f = New BuscarCodigo

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        f.Text = nombre_tabla

        f.ShowDialog()

        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            ResultadoBusqueda = f.ResultadoBusqueda
            Campo_clave_tablas = ResultadoBusqueda.CodBuscar
        End If
        f.Dispose()
    End Sub


    Private Sub TextBox10_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub Label12_Click(sender As System.Object, e As System.EventArgs) Handles Label12.Click

    End Sub


    Private Sub TextBox5_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox11_Validated(sender As Object, e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            ' Describes the lower payment-condition bound in Label10; TextBox8_Validated below
            ' does the same for the upper bound in Label9.
            Label10.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox11.Text, EmpCodigo, True)
            If Label10.Text = "0" Then Label10.Text = ""
        Else
            Label10.Text = ""
        End If
    End Sub

    Private Sub TextBox8_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text.Trim.Length > 0 Then
            Label9.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox8.Text, EmpCodigo, True)
            If Label9.Text = "0" Then Label9.Text = ""
        Else
            Label9.Text = ""
        End If
    End Sub

    Private Sub TextBox11_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        ' '*' opens the payment-condition lookup and fills TextBox11, its Tag and Label10 in the
        ' same way as the branch lookup.
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Condiciones de Pago de Facturas", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        ' Same lookup for the upper bound, filling TextBox8, its Tag and Label9.
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Condiciones de Pago de Facturas", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        ' Up and Down link TextBox11 between TextBox6 and TextBox8 in the arrow-key chain.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox7_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
End Class
End Namespace
