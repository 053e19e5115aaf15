' Builds a SQL filter for a report of cancelled delivery notes from paired Desde/Hasta boxes for
' branch, note number, voucher type and delivery date, and loads the default currency and its
' exchange rate. On load the form styles its direct child controls, clears and fills the boxes,
' sets the label texts, restores window state and gradient colours from the XML settings file, and
' then binds the default currency. On closing it writes the window state and colours back. Arrow
' keys move focus around a fixed ring of boxes, and Enter walks forward to the Mostrar button.
' Validated handlers fill the description labels and check each Desde against its Hasta, and the
' Mostrar button rebuilds condiciones before calling infFacturasAnuladas.
Option Compare Text
Namespace stock
''' <summary>
''' Report filter form for cancelled delivery notes. Each range is a pair of boxes, and either side
''' may be left empty. Lookups open on '*'. Window state and gradient colours are kept in
''' ElriVo.xml.
''' </summary>
Partial Public Class RangoRemisionAnulado
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper behind every lookup in this form: descriptions, the default currency, the
    ''' exchange rate and the decimal settings.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' ArmarCondicion rebuilds this from empty on each Mostrar click. It holds zero or more
    ''' clauses, and each one starts with AND.
    ''' </summary>
    Dim condiciones As String = ""
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' ColorChanged captures these colour names, and the closing handler writes them to the
    ''' settings file. They stay unset until a colour picker raises ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region " Metodos & Funciones "
    ''' <summary>
    ''' Both pickers share this handler. Refresh repaints the gradient at once. The names are kept
    ''' as strings because the settings file stores colours by name, and Configuraciones reads them
    ''' back with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' in place of the normal background. LinearGradientBrush throws for a zero-width or
    ''' zero-height rectangle, as when the form is minimized. In that case the empty Catch skips
    ''' painting, and because bBrush is still Nothing the Finally check has nothing to dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bBrush As System.Drawing.Brush
        Try
            bBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bBrush, Me.ClientRectangle)
        Catch
        Finally
            If bBrush IsNot Nothing Then bBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. It expects configuration/Usuario
    ''' with "add" children that all carry key and value attributes. Nothing here catches a missing
    ''' file, node or attribute, so that error leaves the Load handler.
    ''' </summary>
    Public Sub Configuraciones()
        'Obtener el directorio de arranque de la aplicacion 
        Dim Miasm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Ruta_As As String = Miasm.Location
        'Establecer la ruta del archivo de configuracion 
        Dim RutaNom As String = Ruta_As
        ' The settings file is looked up next to the assembly, not in the current working
        ' directory.
        RutaNom = System.IO.Path.GetDirectoryName(Ruta_As)
        Dim Ubica_arch As System.IO.FileInfo = New System.IO.FileInfo(RutaNom & "\ElriVo.xml")
        'Creamos el elemento del documento 
        Dim Doc_xml As New Xml.XmlDocument
        'Lo cargamos en memoria 
        Doc_xml.Load(Ubica_arch.FullName)
        Dim Nodexml As Xml.XmlNode
        'Ahora, con las siguientes instrucciones, trabajaremos con la 
        'información sobre la posición WindowState,top,left,y We,He 
        For Each Nodexml In Doc_xml("configuration")("Usuario")
            If Nodexml.Name = "add" Then
                If Nodexml.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladas" Then
                    If Nodexml.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodexml.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladasColor1" Then
                    ' FromName rebuilds the colour from the name that the closing handler stored.
                    TopLeftColor.Color = Color.FromName(Nodexml.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodexml.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladasColor2" Then
                    BottomRightColor.Color = Color.FromName(Nodexml.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets font size and colour by control kind and hooks Escape to close the form. Only the
    ''' direct children of elControl are visited, with no recursion, so controls inside a GroupBox
    ''' or panel keep their designer font and colour. Matching uses the exact runtime type name, so
    ''' a subclass with a different name matches none of the branches.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim ctl As Control ' Recorrerá todos los controles del formulario 
        Dim Funcion As New Funcion.Funcion
        Dim Tamaño1 As Single
        Dim Tamaño2 As Single
        Dim Tamaño3 As Single
        ' Each size is the global base size plus a quarter point, so a base of 8 gives 8.25.
        Tamaño1 = TAMANO1 + 0.25
        Tamaño2 = TAMANO2 + 0.25
        Tamaño3 = TAMANO3 + 0.25
        Dim Tamaño4 As Single
        Tamaño4 = TAMANO4 + 0.25
        For Each ctl In elControl.Controls
            ' Every direct child gets Salir whatever its type, so Escape closes the form from any
            ' of them.
            AddHandler ctl.KeyPress, AddressOf Salir
            'Esto va a hacer que el botón cmdsalir se active con la tecla Esc 
            'en cualquier objeto que esté. 
            If ctl.GetType.Name = "TextBox" Or _
                ctl.GetType.Name = "RadioButton" Or _
                ctl.GetType.Name = "TxtConta" Or _
                ctl.GetType.Name = "ComboBox" Or _
                ctl.GetType.Name = "CheckedListBox" Or _
                ctl.GetType.Name = "TxtMoneda" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", _
                                                   Tamaño1, _
                                                   FontStyle.Regular, _
                                                   GraphicsUnit.Point, _
                                                   CType(0, Byte))
                ' The colour is rebuilt from the red, green and blue parts that Funcion extracts
                ' from the global CONCOLOR values. Input boxes, labels, check boxes and buttons
                ' each get their own size and colour pair.
                ctl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR1), _
                                               Funcion.ColorGreen(CONCOLOR1), _
                                               Funcion.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or _
              ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", _
                                                   Tamaño2, _
                                                   FontStyle.Regular, _
                                                   GraphicsUnit.Point, _
                                                   CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR2), _
                                               Funcion.ColorGreen(CONCOLOR2), _
                                               Funcion.ColorBlue(CONCOLOR2))
            End If
            ' Check boxes use the same size as the input boxes but take the fourth colour.
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", _
                                                   Tamaño1, _
                                                   FontStyle.Regular, _
                                                   GraphicsUnit.Point, _
                                                   CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR4), _
                                               Funcion.ColorGreen(CONCOLOR4), _
                                               Funcion.ColorBlue(CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamaño3, _
                                                   FontStyle.Regular, _
                                                   GraphicsUnit.Point, _
                                                   CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR3), _
                                               Funcion.ColorGreen(CONCOLOR3), _
                                               Funcion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Character code 27 is Escape.
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' A message of "0" shows nothing, so a helper result of "0" can be passed straight through
    ''' without a popup. Any other text sets the popup to show itself and then fade out.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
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
    ''' Resets every box and description label, refills the order combo and restores the defaults:
    ''' the third list option checked and both dates set to today. Items.Clear runs before
    ''' cargarcombobox1 so repeated calls do not duplicate entries.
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
        TextBox10.Text = ""
        TxtMoneda1.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        ComboBox1.Text = ""
        ComboBox1.Items.Clear()
        Call cargarcombobox1()
        ' Setting SelectedIndex to 2 raises CheckedListBox2_SelectedIndexChanged, which unchecks
        ' the others. The list must have at least three items.
        CheckedListBox2.SetItemChecked(2, True)
        CheckedListBox2.SelectedIndex = 2
        TextBox3.Text = funFecha()
        TextBox4.Text = funFecha()
    End Sub

    ''' <summary>
    ''' Must run after Limpiar, because SelectedIndex 0 needs the combo already filled. The combo is
    ''' sorted, so index 0 is Orden Numero Factura.
    ''' </summary>
    Public Sub Texto()
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label1.Text = "Desde Numero"
        Label2.Text = "Hasta Numero"
        Label3.Text = "Desde Fecha de Movimiento"
        Label4.Text = "Hasta Fecha de Movimiento"
        Label5.Text = "Desde Tipo de Comprobante"
        Label6.Text = "Hasta Tipo de Comprobante"
        Label7.Text = "Moneda"
        Label8.Text = "Cotización"
        CheckBox1.Text = "Orden Descendente"
        ComboBox1.SelectedIndex = 0
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")

    End Sub
    ''' <summary>
    ''' Builds today's date as a two-digit day, a two-digit month and a four-digit year joined by
    ''' slashes. This is the same shape the date boxes accept and auto-format.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now(), "dd")
        funFecha = funFecha & "/" & Format(Now(), "MM")
        funFecha = funFecha & "/" & Format(Now(), "yyyy")
    End Function
#End Region

#Region " Procedimientos Eventos del Objeto "

    ''' <summary>
    ''' The call order matters. Limpiar fills the combo before Texto selects in it, and it sets
    ''' TextBox4 to today, which MonedaPredeterminada then passes through MonedaCotizacion as the
    ''' exchange-rate date. Configuraciones is not guarded, so a missing settings file stops the
    ''' load before the currency is bound.
    ''' </summary>
    Private Sub RangoFacturasAnuladas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Texto()
        Call Configuraciones()
        Call MonedaPredeterminada()
        Me.cmdMostrar.Focus()
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones for the same three keys and then saves the whole document back in
    ''' place. Other keys and elements are left untouched. Errors are not caught, so a missing file,
    ''' node or attribute raises during closing.
    ''' </summary>
    Private Sub RangoFacturasAnuladas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Obtener el directorio de arranque de la aplicacion
        Dim Miasm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Ruta_As As String = Miasm.Location
        'Establecer la ruta del archivo de configuracion
        Dim RutaNom As String = Ruta_As
        RutaNom = System.IO.Path.GetDirectoryName(Ruta_As)
        Dim Ubica_arch As System.IO.FileInfo = New System.IO.FileInfo(RutaNom & "\ElriVo.xml")
        'Creamos el elemento del documento
        Dim Doc_xml As New Xml.XmlDocument
        'Lo cargamos en memoria
        Doc_xml.Load(Ubica_arch.FullName)
        Dim Nodexml As Xml.XmlNode
        'Ahora, con las siguientes instrucciones, trabajaremos con la
        'información sobre la posición WindowState,top,left,y We,He
        For Each Nodexml In Doc_xml("configuration")("Usuario")
            If Nodexml.Name = "add" Then
                If Nodexml.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladas" Then
                    ' Maximized is stored as 1. Any other state, including minimized, is stored as
                    ' 0.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodexml.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodexml.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodexml.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladasColor1" Then
                    Nodexml.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodexml.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladasColor2" Then
                    Nodexml.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        'Guardamos los cambios del documento xml
        'en memoria hacia el fichero tal como lo haria
        'con un fichero normal
        Doc_xml.Save(Ubica_arch.FullName)
    End Sub

    ''' <summary>
    ''' Up and Down walk a fixed ring: TextBox1, TextBox10, TextBox9, TextBox2, TextBox5, TextBox6,
    ''' TextBox7, TxtMoneda1, TextBox3, TextBox4 and back to TextBox1. Each handler names its own
    ''' two neighbours, so adding a box means editing both neighbouring handlers.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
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
                Me.TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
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

    ''' <summary>
    ''' Enter follows the same order as the Down arrow, except that TextBox4 leaves the ring for
    ''' ComboBox1 and ComboBox1 goes on to cmdMostrar. Focus moves, but the carriage return itself
    ''' is not marked handled.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'Presiono Enter
            Me.TextBox2.Focus()
        End If
        ' Asc gives 0 only for a null character, so this is the only case that gets marked handled
        ' here.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If
        ' Typing '*' (code 42) opens the branch lookup. Buscar_Tabla_Ultimo leaves its result in
        ' the shared Campo_*_tablas globals. A key of 0 means nothing was picked, and the box is
        ' left as it was.
        If KeyAscii = 42 Then 'Presiono *
            Call Buscar_Tabla_Ultimo("SUCURSAL", _
                         "DESSUCURSAL", _
                         "CODSUCURSAL", _
                         "NUMSUCURSAL", _
                         "Sucursal", _
                         "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then

            Else
                ' Tag keeps the internal key, Text shows the visible number and the label shows
                ' the description.
                Me.TextBox10.Tag = Campo_clave_tablas
                Me.TextBox10.Text = Campo_numero_tablas
                Me.Label19.Text = Campo_descripcion_tablas
            End If
            ' Zeroing KeyAscii makes the check below mark the key handled, so the '*' itself is
            ' never typed into the box.
            KeyAscii = 0 ' Limpiar KeyAscii' 
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox10.Focus()
        End If
        If KeyAscii = 42 Then 'Presiono *
            ' Same branch lookup as in TextBox10, but it fills the Desde side and Label18.
            Call Buscar_Tabla_Ultimo("SUCURSAL", _
                         "DESSUCURSAL", _
                         "CODSUCURSAL", _
                         "NUMSUCURSAL", _
                         "Sucursal", _
                         "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then

            Else
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0 ' Limpiar KeyAscii' 
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only digits, slash, Backspace, Enter and '*' get through. Any other character is zeroed
        ' and then swallowed below.
        Dim SourceString As String = "0123456789/" & vbBack & vbCr & Chr(42)
        If InStr(SourceString, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' When a digit is typed while the text is 2 or 5 characters long, a slash is appended
            ' first. AppendText moves the caret to the end, so the digit lands after the slash:
            ' typing 1, 2, 3 gives 12/3.
            If KeyAscii >= 48 And KeyAscii <= 57 And (Me.TextBox3.Text.Length = 2 Or Me.TextBox3.Text.Length = 5) Then TextBox3.AppendText("/")
            If KeyAscii = 13 Then
                Me.TextBox4.Focus()
            End If
            ' Typing '*' replaces the text with today's date, and Handled stops the '*' from being
            ' inserted.
            If KeyAscii = 42 Then
                Me.TextBox3.Text = funFecha()
                Call Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim SourceString As String = "0123456789/" & vbBack & vbCr & Chr(42)
        If InStr(SourceString, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' Same character filter and auto-slash rule as TextBox3.
            If KeyAscii >= 48 And KeyAscii <= 57 And (Me.TextBox4.Text.Length = 2 Or Me.TextBox4.Text.Length = 5) Then TextBox4.AppendText("/")
            If KeyAscii = 13 Then
                ' Enter goes to the order combo instead of back into the ring.
                Me.ComboBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Me.TextBox4.Text = funFecha()
                Call Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox6.Focus()
        End If
        If KeyAscii = 42 Then 'Presiono *
            ' Same lookup pattern against TIPOCOMPROBANTE, filling Label13 for the Desde voucher
            ' type.
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", _
                         "DESCOMPROBANTE", _
                         "CODCOMPROBANTE", _
                         "NUMTIPOCOMPRO", _
                         "Tipo de comprobante", _
                         "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then

            Else
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0 ' Limpiar KeyAscii' 
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox7.Focus()
        End If
        If KeyAscii = 42 Then 'Presiono *
            ' Voucher-type lookup for the Hasta side, filling Label14.
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", _
                         "DESCOMPROBANTE", _
                         "CODCOMPROBANTE", _
                         "NUMTIPOCOMPRO", _
                         "Tipo de comprobante", _
                         "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then

            Else
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0 ' Limpiar KeyAscii' 
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then 'Presiono *
            ' Picks the currency. Only the box and Label15 change here; the decimals and the rate
            ' are refreshed when TextBox7 is validated.
            Call Buscar_Tabla_Ultimo("MONEDA", _
                         "DESMONEDA", _
                         "CODMONEDA", _
                         "NUMMONEDA", _
                        "Moneda", _
                         "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then

            Else
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0 ' Limpiar KeyAscii' 
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox7, its Tag and Label15 to the first row of the default-currency query for
    ''' EmpCodigo, then loads that currency's decimals and rate. Bindings are cleared first because
    ''' adding a second binding to the same property throws, and this method runs again whenever
    ''' TextBox7 is emptied. Any error is swallowed. The Finally warns only when TextBox7 ends up
    ''' empty, so a failed query and a missing default give the same message.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMonedaPred As New DataSet
            dsMonedaPred = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", dsMonedaPred, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", dsMonedaPred, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", dsMonedaPred, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim dsMonedaCotiz As New DataSet
            ' The rate is looked up for the currency key in TextBox7.Tag at the Hasta date in
            ' TextBox4. Changing only that date does not refresh the rate, because
            ' TextBox4_Validated does not call this method.
            dsMonedaCotiz = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, TextBox4.Text)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMonedaCotiz, "Table.Cotizacion1Venta"))
            ' Adding and then clearing the binding copies Cotizacion1Venta into the text once and
            ' detaches it, so later edits to the box are not written back into the dataset.
            Me.TxtMoneda1.DataBindings.Clear()
            ' Converting to Decimal throws on empty or non-numeric text. That skips TextoSQL and
            ' falls into the empty Catch, and the Finally then reports a missing rate only if the
            ' text is empty.
            Dim X As Decimal = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox4.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Descripcion_Tabla returns "0" when no branch matches, and that is shown as a blank
        ' label.
        If TextBox1.Text.Trim.Length > 0 Then
            Me.Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", _
                                                           TextBox1.Text, EmpCodigo, True)
            If Me.Label18.Text = "0" Then
                Me.Label18.Text = ""
            End If
        Else
            Me.Label18.Text = ""
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            Me.Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", _
                                                            TextBox10.Text, EmpCodigo, True)
            If Me.Label19.Text = "0" Then
                Me.Label19.Text = ""
            End If
        Else
            Me.Label19.Text = ""
        End If

        ' The range check runs only from the Hasta side. If either side is not numeric, the two
        ' texts are compared as strings, case-insensitively under Option Compare Text. If both are
        ' numeric they go through Val, so Desde 9 and Hasta 10 pass, although as text "9" is
        ' greater than "10". On failure, focus goes back to TextBox1.
        If TextBox1.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox1.Text) And IsNumeric(TextBox10.Text)) Then
                If TextBox1.Text > TextBox10.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            Else
                If Val(TextBox1.Text) > Val(TextBox10.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Turns a blank-only value into empty text. ArmarCondicion checks the untrimmed length, so
        ' otherwise it would add a clause whose trimmed bound is empty.
        If TextBox2.Text.Trim = "" Then
            TextBox2.Text = ""
        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim = "" Then
            TextBox9.Text = ""
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' An entry that IsDate rejects gets this message, and then CDate below also throws, so the
        ' Catch sends its own message as well.
        If TextBox3.Text.Trim <> "" Then
            If Not (IsDate(TextBox3.Text)) Then
                Call Mensaje("No ha ingresado una fecha correcta")
                Me.TextBox3.Focus()
            End If
        End If
        If Me.TextBox3.Text.Trim.Length <> 0 Then
            Try
                ' Writing the Date back through string conversion rewrites the text in the current
                ' culture's short date form. That text is what ArmarCondicion later puts inside
                ' the CAST.
                TextBox3.Text = CDate(TextBox3.Text)
                If Me.TextBox4.Text.Trim.Length <> 0 Then
                    ' Compares as dates, not as text. An unparseable TextBox4 also throws here and
                    ' lands in the Catch.
                    If CDate(TextBox4.Text) < CDate(TextBox3.Text) Then
                        Call Mensaje("La fecha desde debe ser menor")
                        Me.TextBox3.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita")
                Me.TextBox3.Focus()
            Finally
            End Try
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            If Not (IsDate(TextBox4.Text)) Then
                Call Mensaje("No ha ingresado una fecha correcta")
                Me.TextBox4.Focus()
            End If
        End If
        If Me.TextBox4.Text.Trim.Length <> 0 Then
            Try
                ' Same normalisation as TextBox3: the text is rewritten in the culture's short
                ' date form.
                TextBox4.Text = CDate(TextBox4.Text)
                If Me.TextBox3.Text.Trim.Length <> 0 Then
                    ' If TextBox3 cannot be parsed, this throws and the Catch reports the date as
                    ' badly written.
                    If CDate(TextBox3.Text) > CDate(TextBox4.Text) Then
                        Call Mensaje("La fecha Hasta debe ser mayor")
                        Me.TextBox4.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita")
                Me.TextBox4.Focus()
            End Try
        End If
    End Sub


    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            Me.Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", _
                                                            TextBox5.Text, EmpCodigo, True)
            If Me.Label13.Text = "0" Then
                Me.Label13.Text = ""
            End If
        Else
            Me.Label13.Text = ""
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length > 0 Then
            Me.Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", _
                                                            "TIPOCOMPROBANTE", _
                                                            "NUMTIPOCOMPRO", _
                                                            TextBox6.Text, _
                                                            EmpCodigo, True)
            If Me.Label14.Text = "0" Then
                Me.Label14.Text = ""
            End If
        Else
            Me.Label14.Text = ""
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' validacion_codigo_tabla_dependiente returns the message to show, and Mensaje ignores
        ' "0".
        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, _
                                                Me.TextBox7, _
                                                Me.Label15, _
                                                "CODMONEDA", _
                                                "MONEDA", _
                                                "DESMONEDA", _
                                                "NUMMONEDA", _
                                                EmpCodigo))
        ' A filled currency reloads its decimals and rate. An emptied one falls back to the
        ' default currency, which refills the box.
        If Me.TextBox7.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If

    End Sub

    ''' <summary>
    ''' Makes the list behave as a single choice: every item is unchecked and then the selected one
    ''' is checked again. This also fires from Limpiar when index 2 is selected.
    ''' </summary>
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
        Dim Cont1 As Integer
        Dim iResp As Integer = Me.CheckedListBox2.SelectedIndex
        For Cont1 = 0 To Me.CheckedListBox2.Items.Count - 1
            Me.CheckedListBox2.SetItemChecked(Cont1, False)
        Next
        Me.CheckedListBox2.SetItemChecked(iResp, True)
    End Sub

    Private Sub cargarcombobox1()
        Me.ComboBox1.Text = ""
        Me.ComboBox1.Items.Add("Orden Numero Factura")
        Me.ComboBox1.Items.Add("Orden por Nombre Cliente")
        Me.ComboBox1.Items.Add("Orden por Tipo de Comprobante")
        ' Sorted is set after the items are added, which re-sorts the three entries
        ' alphabetically.
        Me.ComboBox1.Sorted = True
    End Sub

    ''' <summary>
    ''' condiciones is rebuilt before infFacturasAnuladas runs, so each click starts from the
    ''' current box values rather than from an earlier filter.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Call ArmarCondicion()
        Call infFacturasAnuladas()
    End Sub

    ''' <summary>
    ''' Trims the value and doubles single quotes so it stays inside the quoted SQL literal it is
    ''' placed in; a'b becomes a''b.
    ''' </summary>
    Private Function ValorSQL(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each pair of boxes adds at most one clause. Both sides filled gives a closed range, only one
    ''' side gives an open bound, and neither side adds nothing. Every clause starts with AND, so
    ''' the result only works after an existing condition. For example, an empty Desde branch with
    ''' Hasta 5 gives " AND SD.NUMSUCURSAL &lt;= '5' ".
    ''' </summary>
    Public Sub ArmarCondicion()
        condiciones = ""
        ' Branch pair: TextBox1 is Desde and TextBox10 is Hasta, checked by untrimmed length.
        If Me.TextBox1.Text.Length > 0 And Me.TextBox10.Text.Length > 0 Then
            condiciones = condiciones & " AND SD.NUMSUCURSAL >= '" & ValorSQL(TextBox1.Text) & "' AND SD.NUMSUCURSAL <= '" & ValorSQL(TextBox10.Text) & "' "
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox10.Text.Length > 0 Then
            condiciones = condiciones & " AND SD.NUMSUCURSAL <= '" & ValorSQL(TextBox10.Text) & "' "
        End If
        If Me.TextBox1.Text.Length > 0 And Me.TextBox10.Text.Length = 0 Then
            condiciones = condiciones & " AND SD.NUMSUCURSAL >= '" & ValorSQL(TextBox1.Text) & "' "
        End If

        ' Note numbers follow the same three-way rule, with TextBox9 as Desde and TextBox2 as
        ' Hasta, matching the arrow and Enter order.
        If Me.TextBox9.Text.Length > 0 And Me.TextBox2.Text.Length > 0 Then
            condiciones = condiciones & " AND VE.NUMREMISION >= '" & ValorSQL(TextBox9.Text) & "' AND VE.NUMREMISION <= '" & ValorSQL(TextBox2.Text) & "' "
        End If
        If Me.TextBox9.Text.Length = 0 And Me.TextBox2.Text.Length > 0 Then
            condiciones = condiciones & " AND VE.NUMREMISION <= '" & ValorSQL(TextBox2.Text) & "' "
        End If
        If Me.TextBox9.Text.Length > 0 And Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & " AND VE.NUMREMISION >= '" & ValorSQL(TextBox9.Text) & "' "
        End If

        ' Voucher type pair: TextBox5 is Desde and TextBox6 is Hasta.
        If Me.TextBox5.Text.Length > 0 And Me.TextBox6.Text.Length > 0 Then
            condiciones = condiciones & " AND T.NUMTIPOCOMPRO >= '" & ValorSQL(TextBox5.Text) & "' AND T.NUMTIPOCOMPRO <= '" & ValorSQL(TextBox6.Text) & "' "
        End If
        If Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length > 0 Then
            condiciones = condiciones & " AND T.NUMTIPOCOMPRO <= '" & ValorSQL(TextBox6.Text) & "' "
        End If
        If Me.TextBox5.Text.Length > 0 And Me.TextBox6.Text.Length = 0 Then
            condiciones = condiciones & " AND T.NUMTIPOCOMPRO >= '" & ValorSQL(TextBox5.Text) & "' "
        End If

        ' Unlike the other pairs, dates are checked by trimmed length. A closed range uses
        ' BETWEEN, which includes both ends, and each text is cast to DATETIME on the server
        ' exactly as it stands in the box.
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND VE.FECHAENTREGA BETWEEN CAST('" & ValorSQL(TextBox3.Text) & "' AS DATETIME) AND CAST('" & ValorSQL(TextBox4.Text) & "' AS DATETIME) "
        End If
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND VE.FECHAENTREGA >= CAST('" & ValorSQL(TextBox3.Text) & "'AS DATETIME) "
        End If
        If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND VE.FECHAENTREGA <= CAST('" & ValorSQL(TextBox4.Text) & "' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda1's decimals follow the company setting from DecimalPrincipal, while canDecimales
    ''' follows the DECIMALES column of the currency in TextBox7. A currency that is not found also
    ''' returns "0" from Descripcion_Tabla, and so gets zero decimals.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Opens BuscarCodigo, passing the table and column names through the shared *Bus globals.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, _
                      ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
                      Optional ByVal orden As Long = Nothing)
        Dim ofBuscarCodigo As New BuscarCodigo
        ' Reset first, so a dialog closed without OK leaves 0, the same no-selection value the '*'
        ' handlers test for.
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        ofBuscarCodigo.Text = nombre_tabla
        ofBuscarCodigo.ShowDialog()
        ' Only an OK result copies the chosen key. The dialog is disposed after its result has
        ' been read.
        If ofBuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = ofBuscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        ofBuscarCodigo.Dispose()
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
#End Region

#Region " Declaraciones "
    Dim orden As String
    Dim ascendente As String
    Dim DesTipoVta As Integer
    Dim HasTipoVta As Integer
    ''' <summary>
    ''' Set by DecimalMoneda to either 0 or CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
#End Region

End Class
End Namespace
