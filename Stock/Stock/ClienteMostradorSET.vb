' Collects the data for a new client and inserts it through
' SentClientes.Clientes.InsertarMostrador. The fields are a code, name, identity numbers, contact
' data and numeric codes for seller, price list, route, driver, collector and client category.
' Each code box turns its typed number into an internal code kept in its Tag plus a description in
' a label, either when the box is validated or through the BuscarCodigo search opened with '*'.
' Load styles the controls, reads window state and gradient colors from ElriVo.xml, and seeds
' every code box with "1"; Closing writes those settings back. DialogResult is set to OK only
' after the insert returns a positive value.
Imports System.Drawing.Drawing2D
Imports Funcion
Imports Stock.parametros
Imports System.Xml
Namespace Stock
Partial Public Class ClienteMostradorSET
    Inherits System.Windows.Forms.Form
    Private estado As Integer = 0, campo_clave_tablas As Long
    ''' <summary>
    ''' Shared helper for the lookups in this form: Validar_Tabla, Validar_Tabla_cod_string,
    ''' Descripcion_Tabla and getDV are all called on this one instance.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Used only by Grabar. The value its InsertarMostrador call returns is placed in TextBox1 and
    ''' tested for success.
    ''' </summary>
    Private sentClientes As New SentClientes.Clientes
    Dim ann As New Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim codPlanCuenta As String
    ''' <summary>
    ''' Filled in Grabar from ZONA for number "1" right before the insert; codTipoCliente is filled
    ''' the same way from TIPOCLIENTE.
    ''' </summary>
    Dim codZona As String
    Dim codCobrador As String
    Dim codVendedor As String
    Dim codTipoCliente As String
    ''' <summary>
    ''' Updated by ColorChanged with the names of the two gradient colors; Clientes_Closing reads
    ''' the color controls directly, not these fields.
    ''' </summary>
    Dim Color1 As String, Color2 As String
    Dim codigo_contable As String
    Dim temp_Cuenta As String
    Dim TextoCuenta1 As String
    Dim CargarUltimo As Integer = 0
#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' InitializeComponent creates the controls; all later setup (styling, captions, defaults,
    ''' saved settings) is done in Cliente_Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' Refresh repaints through OnPaintBackground with the new colors, and the chosen color names
    ''' are then kept in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString()
        Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' without calling the base method, so the default background is never drawn. The empty Catch
    ''' lets painting go on when the brush can't be built, for example when the client area has zero
    ''' width or height. Finally disposes the brush whenever it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim l As LinearGradientBrush
        Try
            l = New LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(l, ClientRectangle)
        Catch
        Finally
            If l IsNot Nothing Then
                l.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize has to repaint the whole form, not
    ''' only the newly exposed strip.
    ''' </summary>
    Private Sub Cliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies the settings that Clientes_Closing saved. An "add" element with key
    ''' ClientesMostrador and value "1" maximizes the form, and any other value gives a normal
    ''' window. The two color keys set the gradient colors by name. A missing key leaves the
    ''' designer value in place. Because the loop runs to the end, a later duplicate of a key
    ''' overrides an earlier one.
    ''' </summary>
    Public Sub Configuraciones()
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strLoc As String = objAssembly.Location
        Dim strOrigen As String = strLoc
        strOrigen = System.IO.Path.GetDirectoryName(strLoc)
        ' Settings live in ElriVo.xml beside the running assembly. A missing file, or a missing
        ' configuration or Usuario element, throws here, since Load and the element indexers give
        ' no fallback.
        Dim fi2 As New IO.FileInfo(strOrigen + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fi2.FullName)
        Dim elemento As XmlNode
        Dim enum1 As IEnumerator = xmlDoc("configuration")("Usuario").GetEnumerator
        While enum1.MoveNext
            elemento = CType(enum1.Current, XmlNode)
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = "ClientesMostrador" Then
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ClientesMostradorColor1" Then
                    ' The names stored here are the Color.Name values that Clientes_Closing wrote,
                    ' so a named color survives the round trip through the file.
                    Me.TopLeftColor.Color = Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ClientesMostradorColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        End While
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on every close. It reloads ElriVo.xml and overwrites the value of
    ''' the same three keys in place: "1" when maximized and "0" for any other state, including
    ''' minimized, plus the current color names. Only keys already present are updated; none are
    ''' added. It runs after Grabar, Cancelar and Esc as well, since all of them end in Me.Close.
    ''' </summary>
    Private Sub Clientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strLoc As String = objAssembly.Location
        Dim strOrigen As String = strLoc
        strOrigen = System.IO.Path.GetDirectoryName(strLoc)
        Dim fi2 As New IO.FileInfo(strOrigen + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fi2.FullName)
        Dim elemento As XmlNode
        Dim enum1 As IEnumerator = xmlDoc("configuration")("Usuario").GetEnumerator
        While enum1.MoveNext
            elemento = CType(enum1.Current, XmlNode)
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = "ClientesMostrador" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ClientesMostradorColor1" Then
                    elemento.Attributes.GetNamedItem("value").Value = Me.TopLeftColor.Color.Name.ToString
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ClientesMostradorColor2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Me.BottomRightColor.Color.Name.ToString
                End If
            End If
        End While
        ' Save overwrites ElriVo.xml, the same file Configuraciones reads at the next Load.
        xmlDoc.Save(fi2.FullName)
    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl and hooks Salir to each child's KeyPress, so Esc
    ''' closes the form from any of them. Controls inside a container's own Controls collection are
    ''' not visited. The match is on the exact runtime type name, so a subclass with a different
    ''' name keeps its designer font and color. Sizes are the shared TAMANO values plus a quarter
    ''' point, e.g. a TAMANO1 of 8 gives 8.25 pt.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentfuncion1 As New Funcion.Funcion
        Dim tam1 As Single
        Dim tam2 As Single
        Dim tam3 As Single
        Dim tam4 As Single
        tam1 = TAMANO1 + 0.25
        tam2 = TAMANO2 + 0.25
        tam3 = TAMANO3 + 0.25
        tam4 = TAMANO4 + 0.25
        Dim control As Control
        Dim enum1 As IEnumerator = elControl.Controls.GetEnumerator
        While enum1.MoveNext
            control = CType(enum1.Current, Control)
            AddHandler control.KeyPress, AddressOf Salir
            ' Input controls get tam1 with CONCOLOR1; labels and group boxes get tam2 with
            ' CONCOLOR2; check boxes get tam1 with CONCOLOR4; buttons get tam3 with CONCOLOR3.
            If control.GetType.Name = "TextBox" Or control.GetType.Name = "RadioButton" Or control.GetType.Name = "TxtConta" Or control.GetType.Name = "TxtMoneda" Or control.GetType.Name = "ComboBox" Or control.GetType.Name = "CheckedListBox" Then
                control.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each channel comes from ColorRed, ColorGreen or ColorBlue of the shared CONCOLOR
                ' value and is narrowed to Byte. A channel outside 0–255 raises an overflow error
                ' here, during Load.
                control.ForeColor = Color.FromArgb(CType(sentfuncion1.ColorRed(CONCOLOR1), Byte), CType(sentfuncion1.ColorGreen(CONCOLOR1), Byte), CType(sentfuncion1.ColorBlue(CONCOLOR1), Byte))
            End If
            If control.GetType.Name = "Label" Or control.GetType.Name = "GroupBox" Then
                control.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                control.ForeColor = Color.FromArgb(CType(sentfuncion1.ColorRed(CONCOLOR2), Byte), CType(sentfuncion1.ColorGreen(CONCOLOR2), Byte), CType(sentfuncion1.ColorBlue(CONCOLOR2), Byte))
            End If
            If control.GetType.Name = "CheckBox" Or control.GetType.Name = "FlatCheckBox" Then
                control.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                control.ForeColor = Color.FromArgb(CType(sentfuncion1.ColorRed(CONCOLOR4), Byte), CType(sentfuncion1.ColorGreen(CONCOLOR4), Byte), CType(sentfuncion1.ColorBlue(CONCOLOR4), Byte))
            End If
            If control.GetType.Name = "Button" Then

                control.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                control.ForeColor = Color.FromArgb(CType(sentfuncion1.ColorRed(CONCOLOR3), Byte), CType(sentfuncion1.ColorGreen(CONCOLOR3), Byte), CType(sentfuncion1.ColorBlue(CONCOLOR3), Byte))
            End If
        End While
    End Sub
    ''' <summary>
    ''' Turns both buttons off. With cmdGrabar disabled, TextBox2_Validated, TextBox23_Validated,
    ''' TextBox7_Validated and TextBox25_Validated skip their checks.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
    End Sub
    ''' <summary>
    ''' Turns cmdGrabar and cmdCancelar on, which re-enables the Validated lookups that are gated on
    ''' cmdGrabar.Enabled.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets up the WinPopup1 notice with a fixed title, the given text and auto-hide. The method
    ''' only assigns properties and returns at once, so the caller's validation code keeps running
    ''' after it.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
   
    Public Sub VerificarDatos()
      
    End Sub

    ''' <summary>
    ''' Clears the data bindings before blanking the controls, so the new empty text is not tied to
    ''' any bound source. It blanks the lookup boxes with their description labels, the name,
    ''' TextBox18, address, phone and email boxes, and unchecks the Mayorista box. TextBox2 and
    ''' TextBox17 are not touched here, so the client code and RUC survive a call to Limpiar.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        Label14.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label4.DataBindings.Clear()
        TextBox25.DataBindings.Clear()
        Label49.DataBindings.Clear()
        TextBox25.DataBindings.Clear()
        Label49.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox1.Text = ""
        TextBox4.Text = ""
        TextBox18.Text = ""
        TextBox6.Text = ""
        TextBox8.Text = ""
        TextBox13.Text = ""
        Label14.Text = ""
        TextBox3.Text = ""
        TextBox5.Text = ""
        Label4.Text = ""
        Label7.Text = ""
        TextBox9.Text = ""

        TextBox23.Text = ""
        Label41.Text = ""
        TextBox7.Text = ""
        Label9.Text = ""
        TextBox25.Text = ""
        Label49.Text = ""


        CheckBox1.Checked = False

        ' TextBox1 receives the InsertarMostrador result in Grabar and a value from RUC_SET in
        ' setBtn_Click; it stays hidden from the user.
        TextBox1.Visible = False

    End Sub
    ''' <summary>
    ''' Sets captions and tooltips in code. The cmdGrabar caption "&amp;Grabar" is also the flag
    ''' that Grabar and TextBox2_Validated compare against, so changing this text changes whether a
    ''' record can be inserted.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Código"
        Label3.Text = "Apellido y Nombre/Razón Social"
        Label20.Text = "CI"
        Label21.Text = "RUC"
        Label6.Text = "Dirección"
        Label8.Text = "Teléfono"

        Label13.Text = "Vendedor"
        Label2.Text = "Lista Precio"
        Label5.Text = "Ruta"

        Label48.Text = "Rubro del Cliente"
        Label11.Text = "Mayorista"

        ' The RUC box is blanked here, once at Load, rather than in Limpiar.
        TextBox17.Text = ""
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"

        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")

    End Sub
    ''' <summary>
    ''' Builds today's date as a zero-padded day, a zero-padded month and a four-digit year joined
    ''' by slashes; each part reads Now separately.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha + "/" + Format(Now, "MM")
        Fecha = Fecha + "/" + Format(Now, "yyyy")
        Return Fecha
    End Function
  
    ''' <summary>
    ''' The order matters. Styling and captions come first, Limpiar blanks the fields,
    ''' Configuraciones applies the saved window state and colors, and only then does DatosDefectos
    ''' seed and resolve the code boxes, so Limpiar doesn't wipe the defaults.
    ''' </summary>
    Private Sub Cliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        DatosDefectos()
        TextBox4.SelectAll()
        ' Domain list for the email. Index 0 is selected below; setting SelectedIndex fires
        ' ComboBoxCorreo_SelectedIndexChanged, which keeps the list read-only for every entry
        ' except the bare "@".
        ComboBoxCorreo.Items.Clear()
        ComboBoxCorreo.Items.Add("@gmail.com")
        ComboBoxCorreo.Items.Add("@")
        ComboBoxCorreo.Items.Add("@hotmail.com")
        ComboBoxCorreo.Items.Add("@outlook.com")
        ComboBoxCorreo.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxCorreo.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Puts "1" in the seller, price list, route, driver, collector and category boxes. It then
    ''' calls the Validated handlers directly with Nothing arguments, which none of them reads, so
    ''' each Tag and label is filled as if the user had left the box. TextBox17_Validated returns at
    ''' once while the RUC box is empty. The TextBox23, TextBox7 and TextBox25 handlers only look up
    ''' while cmdGrabar is enabled.
    ''' </summary>
    Public Sub DatosDefectos()

        TextBox13.Text = "1"
        TextBox3.Text = "1"
        TextBox5.Text = "1"

        TextBox23.Text = "1"
        TextBox7.Text = "1"
        TextBox25.Text = "1"

        TextBox17_Validated(Nothing, Nothing)
        TextBox13_Validated(Nothing, Nothing)
        TextBox3_Validated(Nothing, Nothing)
        TextBox5_Validated(Nothing, Nothing)

        TextBox23_Validated(Nothing, Nothing)
        TextBox7_Validated(Nothing, Nothing)
        TextBox25_Validated(Nothing, Nothing)

    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order: code, name, RUC or CI, seller, price list, route,
    ''' driver, collector, category. The first empty one shows a notice, takes focus and aborts.
    ''' Client type and zone are resolved from number "1". The insert receives the internal codes
    ''' held in the lookup boxes' Tags, not the typed numbers. Past validation, the form is always
    ''' reset and closed, even when the caption isn't "&amp;Grabar" and nothing is inserted.
    ''' </summary>
    Public Sub Grabar()
        Dim Fecha1, Fecha2, Fecha3 As String
        If TextBox2.Text.Trim = "" Then
            Call Mensaje("Ingrese código de Cliente")
            TextBox2.Focus()
            Return
        ElseIf TextBox4.Text.Trim = "" And TextBox4.Text.Trim = "" Then
            Call Mensaje("Debe ingresar el nombre del Cliente")
            TextBox4.Focus()
            Return
        ElseIf TextBox17.Text.Trim = "" And TextBox18.Text.Trim = "" Then
            Call Mensaje("Debe ingresar Cédula de Ident. o Registro Unico del Contribuyente")
            TextBox17.Focus()
            Return

        ElseIf TextBox13.Text.Trim = "" Then
            Call Mensaje("Ingrese código de Vendedor")
            TextBox13.Focus()
            Return
        ElseIf TextBox3.Text.Trim = "" Then
            Call Mensaje("Ingrese una Lista de Precios")
            TextBox3.Focus()
            Return
        ElseIf TextBox5.Text.Trim = "" Then
            Call Mensaje("Ingrese un codigo de Ruta")
            TextBox5.Focus()
            Return
       
        ElseIf TextBox23.Text.Trim = "" Then
            Call Mensaje("Ingrese un codigo de Repartidor")
            TextBox23.Focus()
            Return

        ElseIf TextBox7.Text.Trim = "" Then
            Call Mensaje("Ingrese un codigo de Cobrador")
            TextBox7.Focus()
            Return

        ElseIf TextBox25.Text.Trim = "" Then
            Call Mensaje("Ingrese Rubro del Cliente")
            TextBox25.Focus()
            Return
        End If
        Dim codNormal As String
        Dim codObrero As String

        codNormal = "1"
        codObrero = "1"
      
        ' As in the driver lookup, Validar_Tabla gives the first named column of the row matching
        ' the number for the current company, and 0 when no row matches.
        codTipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", codNormal, EmpCodigo)
        codZona = sentFuncion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", codObrero, EmpCodigo)

        ' Fecha1 is a String, so Now is stored in its text form and passed to the insert that way.
        Fecha1 = Now
        Dim pos As Integer = 0
        Dim email As String = ""
        If TextBox9.Text.Trim <> "" Then
            email = TextBox9.Text.Trim + Me.ComboBoxCorreo.Text.Trim
        Else
            email = ""
        End If
      
        If cmdGrabar.Text = "&Grabar" Then
            ' Positional arguments, in order: code, name, user and company, CUENTACLIENTE, zone,
            ' collector Tag, seller Tag, client type, TextBox18 and TextBox17, TextBox6 and
            ' TextBox8, fixed empty and zero values, the date, then the price list, route, driver
            ' and category Tags. After these come the Mayorista flag, more zeros, the email and
            ' the Chk_juridica flag. Moving any one argument shifts every later value into the
            ' wrong parameter.
            TextBox1.Text = sentClientes.InsertarMostrador(TextBox2.Text.Trim, "", TextBox4.Text.Trim, UsuCodigo, EmpCodigo,
                                           CUENTACLIENTE, codZona, TextBox7.Tag,
                                           TextBox13.Tag, codTipoCliente, TextBox18.Text.Trim, TextBox17.Text.Trim, TextBox6.Text.Trim, TextBox8.Text.Trim, "", "", "", "", 0, Fecha1, 0, "", 0, "", TextBox3.Tag, TextBox5.Tag, TextBox23.Tag, TextBox25.Tag, Val(CheckBox1.Checked), 0, 0, 0, 0, 0, 0, 0, 0, email.Trim, Math.Abs(Val(Chk_juridica.Checked)))

            ' TextBox1 holds the returned value as text; the comparison with 0 converts it to a
            ' number, so any positive result counts as saved.
            If TextBox1.Text > 0 Then

                'registro guardado correctamente
                Call Mensaje("Registro guardado correctamente")
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Call Mensaje("El registro no se ha guardado")
                Limpiar()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        End If
        ' HabilitarBotones turns cmdGrabar off before the close, so any gated Validated handler
        ' raised from here on skips its lookup.
        TextBox2.ReadOnly = False
        HabilitarBotones()
        Limpiar()
        Me.Close()
        DatosDefectos()
        Return
    End Sub

    ''' <summary>
    ''' Clears the form, reports Cancel to the caller and closes. Nothing is inserted, but
    ''' Clientes_Closing still saves the window settings.
    ''' </summary>
    Public Sub Cancelar()
        Limpiar()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Attached to each direct child by AsignarEventos. Esc (character 27) closes the form, which
    ''' still runs Clientes_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Any character not found in the shared StringCadena is swallowed by setting Handled, and
    ''' Enter moves to the name box. Enter only moves focus if Chr(13) is itself in StringCadena,
    ''' because a rejected key has already been turned into 0. The other filtered KeyPress handlers
    ''' below follow the same pattern.
    ''' </summary>
    Private Sub Textbox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter walks the fields in this order: TextBox2, TextBox4, TextBox17, TextBox18, TextBox6,
    ''' TextBox9, TextBox8, TextBox13, TextBox3, TextBox5, TextBox23, TextBox7, TextBox25, then
    ''' cmdGrabar.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Runs only while cmdGrabar is enabled and captioned "&amp;Grabar", and ignores an empty code.
    ''' A code not yet in CLIENTES for this company is accepted and copied into the identity boxes.
    ''' With a hyphen, as in "80012345-6", TextBox17 gets the whole code and TextBox18 gets
    ''' "80012345"; without one, only TextBox18 gets it. An existing code resets the other fields to
    ''' their defaults, leaves the code in place and sends focus back to it.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar" Then
            If TextBox2.Text.Length = 0 Then Return
            If sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE",
                                          TextBox2.Text.Trim, EmpCodigo) = 0 Then
                Call Mensaje("Código Nuevo!!!")

                Dim cod_cliente As String = TextBox2.Text.Trim
                Dim pos As Integer = InStr(1, cod_cliente, "-")
                If pos <> 0 Then
                    TextBox17.Text = cod_cliente
                    ' InStr is 1-based, so pos - 1 is the number of characters before the hyphen:
                    ' for "80012345-6", pos is 9 and Substring(0, 8) gives "80012345". A leading
                    ' hyphen leaves TextBox18 empty.
                    TextBox18.Text = cod_cliente.Substring(0, pos - 1)
                Else
                    TextBox18.Text = cod_cliente
                End If
                TextBox4.Focus()
            Else
                Call Mensaje("Código Existe..!!!")
                Limpiar()
                DatosDefectos()
                TextBox2.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Up and Down follow the same order as Enter; Up from the code box jumps to the seller box
    ''' TextBox13.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select

    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Selects the whole text and focuses the box so the user can type over a rejected code; it is
    ''' called from within Validated handlers.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    ''' <summary>
    ''' A typed seller number is first checked to exist. Two lookups then put CODVENDEDOR, the
    ''' internal code Grabar sends, into Tag and the seller's name into Label14. An empty box sets
    ''' Tag to 0. An unknown number blanks the label and reselects the text but leaves Tag as the
    ''' last successful lookup set it. TextBox3 and TextBox5 use the same scheme.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo) = True Then
                TextBox13.Tag = sentFuncion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)

            Else
                Call Mensaje("Codigo no existe...Verifique!!!")
                Label14.Text = ""
                SeleccionaTexto(TextBox13)
            End If
        Else
            TextBox13.Tag = 0
            Label14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Pressing '*' (character 42) opens the BuscarCodigo search over VENDEDOR. The shared
    ''' CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus are the only table settings
    ''' handed over, so they must be assigned before ShowDialog. On OK, the chosen internal code
    ''' goes into Tag and the number and name are read back by CODVENDEDOR. The search is reached
    ''' only when '*' passes the StringCadena filter.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Dim frmbuscarcod As New BuscarCodigo
            Dim sentfuncionBUS As New Funcion.Funcion
            CodigoBus = "CODVENDEDOR"
            DescripcionBus = "DESVENDEDOR"
            NumCodigoBus = "NUMVENDEDOR"
            NombretablaBus = "VENDEDOR"
            frmbuscarcod.Text = "Vendedor"
            frmbuscarcod.ShowDialog()
            If frmbuscarcod.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim ParametroBusqueda As New parametros
                ParametroBusqueda = frmbuscarcod.ResultadoBusqueda
                TextBox13.Tag = ParametroBusqueda.CodBuscar
                TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                TextBox13.DataBindings.Clear()
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                Label14.DataBindings.Clear()
            End If
            frmbuscarcod.Dispose()
            ' Handled keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox3.Focus()

        End Select
    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern for price lists in TIPOLISTA; Enter goes on to the route box.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Dim frmbuscarcod As New BuscarCodigo
            Dim sentfuncionBUS As New Funcion.Funcion
            CodigoBus = "CODLISTA"
            DescripcionBus = "DESLISTA"
            NumCodigoBus = "NUMLISTA"
            NombretablaBus = "TIPOLISTA"
            frmbuscarcod.Text = "Lista de Precio"
            frmbuscarcod.ShowDialog()
            If frmbuscarcod.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim ParametroBusqueda As New parametros
                ParametroBusqueda = frmbuscarcod.ResultadoBusqueda
                TextBox3.Tag = ParametroBusqueda.CodBuscar
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", TextBox3.Tag, EmpCodigo)
                TextBox3.DataBindings.Clear()
                Label4.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", TextBox3.Tag, EmpCodigo)
                Label4.DataBindings.Clear()
            End If
            frmbuscarcod.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for routes in RUTAS; Enter goes on to the driver box TextBox23.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox23.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Dim frmbuscarcod As New BuscarCodigo
            Dim sentfuncionBUS As New Funcion.Funcion
            CodigoBus = "CODRUTA"
            DescripcionBus = "DESRUTA"
            NumCodigoBus = "NUMRUTA"
            NombretablaBus = "RUTAS"
            frmbuscarcod.Text = "Rutas"
            frmbuscarcod.ShowDialog()
            If frmbuscarcod.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim ParametroBusqueda As New parametros
                ParametroBusqueda = frmbuscarcod.ResultadoBusqueda
                TextBox5.Tag = ParametroBusqueda.CodBuscar
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox5.Tag, EmpCodigo)
                TextBox5.DataBindings.Clear()
                Label7.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "CODRUTA", TextBox5.Tag, EmpCodigo)
                Label7.DataBindings.Clear()
            End If
            frmbuscarcod.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox23.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Same scheme as TextBox13_Validated over TIPOLISTA, with the list name in Label4.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMLISTA", "TIPOLISTA", "NUMLISTA",
                                                    TextBox3.Text, EmpCodigo) = True Then
                TextBox3.Tag = sentFuncion.Descripcion_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA",
                                             TextBox3.Text, EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA",
                                            TextBox3.Text, EmpCodigo)
            Else
                Call Mensaje("Codigo no existe...Verifique!!!")
                Label4.Text = ""
                SeleccionaTexto(TextBox3)
                Return
            End If
        Else
            TextBox3.Tag = 0
            Label4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same scheme over RUTAS, with the route name in Label7.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo) = True Then

                TextBox5.Tag = sentFuncion.Descripcion_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo)
            Else
                Call Mensaje("Codigo no existe...Verifique!!!")
                Label7.Text = ""
                SeleccionaTexto(TextBox5)
            End If
        Else
            TextBox5.Tag = 0
            Label7.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Unlike the seller check, Validar_Tabla returns CODCHOFER for the typed NUMCHOFER straight
    ''' into Tag, and 0 marks a number with no match; an empty box is looked up like any other
    ''' value. It runs only while cmdGrabar is enabled. On a failed lookup, focus returns to the box
    ''' and Tag stays 0.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Dim cod As Long
        If cmdGrabar.Enabled = True Then
            Label41.Text = ""
            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER",
                                                  TextBox23.Text, EmpCodigo)
            If TextBox23.Tag = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
            Else
                Dim cnombre As String
                cnombre = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER",
                                                     TextBox23.Text, EmpCodigo)
                Label41.Text = cnombre
            End If
        End If
    End Sub
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' This box has no StringCadena filter, so every character is accepted and '*' always opens the
    ''' driver search over CHOFERES.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Dim frmbuscarcod As New BuscarCodigo
            Dim sentfuncionBUS As New Funcion.Funcion
            CodigoBus = "CODCHOFER"
            DescripcionBus = "DESCHOFER"
            NumCodigoBus = "NUMCHOFER"
            NombretablaBus = "CHOFERES"
            frmbuscarcod.Text = "Choferes"
            frmbuscarcod.ShowDialog()
            If frmbuscarcod.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim ParametroBusqueda As New parametros
                ParametroBusqueda = frmbuscarcod.ResultadoBusqueda
                TextBox23.Tag = ParametroBusqueda.CodBuscar
                TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                TextBox23.DataBindings.Clear()
                Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                Label41.DataBindings.Clear()
            End If
            frmbuscarcod.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox23_Validated over COBRADOR, with the collector's name in Label9.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim cod As Long
        If cmdGrabar.Enabled = True Then
            Label9.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR",
                                                   TextBox7.Text, EmpCodigo)
            If TextBox7.Tag = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Dim cnombre As String
                cnombre = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR",
                                                     TextBox7.Text, EmpCodigo)
                Label9.Text = cnombre
            End If
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox25.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Same as the driver box: no character filter, Enter goes on to the category box TextBox25,
    ''' and '*' searches COBRADOR.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 42 Then
            Dim frmbuscarcod As New BuscarCodigo
            Dim sentfuncionBUS As New Funcion.Funcion
            CodigoBus = "CODCOBRADOR"
            DescripcionBus = "DESCOBRADOR"
            NumCodigoBus = "NUMCOBRADOR"
            NombretablaBus = "COBRADOR"
            frmbuscarcod.Text = "Cobradores"
            frmbuscarcod.ShowDialog()
            If frmbuscarcod.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim ParametroBusqueda As New parametros
                ParametroBusqueda = frmbuscarcod.ResultadoBusqueda
                TextBox7.Tag = ParametroBusqueda.CodBuscar
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox7.Tag, EmpCodigo)
                TextBox7.DataBindings.Clear()
                Label9.Text = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox7.Tag, EmpCodigo)
                Label9.DataBindings.Clear()
            End If
            frmbuscarcod.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub


    ''' <summary>
    ''' Same as the driver check over RUBROCLIENTE, with the category name in Label49.
    ''' </summary>
    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        Dim cod As Long
        If cmdGrabar.Enabled = True Then
            Label49.Text = ""
            TextBox25.Tag = sentFuncion.Validar_Tabla("CODRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE",
                                                   TextBox25.Text, EmpCodigo)
            If TextBox25.Tag = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
                TextBox25.Focus()
            Else

                Dim cnombre As String
                cnombre = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE",
                                                     TextBox25.Text, EmpCodigo)
                Label49.Text = cnombre
            End If
        End If
    End Sub

    Private Sub Label3_Click(sender As System.Object, e As System.EventArgs) Handles Label3.Click

    End Sub

    ''' <summary>
    ''' Opens RUC_SET. On OK, its TextBox4 and TextBox2 are copied into TextBox1 and TextBox2, and
    ''' crear_validated_codigo checks the code against CLIENTES. The result is compared with the
    ''' exact text "Código Existe..!!!", so any other wording counts as a new code. For a new code,
    ''' the name becomes RUC_SET's TextBox3, a space and its TextBox2, and both the client code and
    ''' TextBox17 become its TextBox4. A cancelled dialog clears the code and its Tag.
    ''' </summary>
    Private Sub setBtn_Click(sender As System.Object, e As System.EventArgs) Handles setBtn.Click
        Call Mensaje("Ingrese RUC del Nuevo Cliente")
        Dim frm As New RUC_SET
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

            TextBox1.Text = frm.TextBox4.Text.Trim
            TextBox2.Text = frm.TextBox2.Text.Trim

            Dim mensaje As String = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", EmpCodigo)
            If mensaje = "Código Existe..!!!" Then
                MsgBox("Código Existe..!!!")
                TextBox2.Text = ""
                TextBox2.Tag = 0
                TextBox4.Tag = 0
                TextBox17.Text = ""
                TextBox18.Text = ""
                TextBox6.Text = ""
                TextBox8.Text = ""
            Else
                TextBox4.Text = frm.TextBox3.Text.Trim + " " + frm.TextBox2.Text.Trim
                TextBox17.Text = frm.TextBox4.Text.Trim
                TextBox2.Text = frm.TextBox4.Text.Trim
            End If
        Else
            TextBox2.Tag = 0
            TextBox2.Text = ""
        End If
        frm.Dispose()
        ' In every outcome the form is re-enabled and focus goes to the RUC box.
        Me.Enabled = True
        TextBox17.Focus()
    End Sub

    Private Sub Label15_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TextBox9_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to cmdGrabar and is then swallowed by setting KeyAscii to 0. The '*' search over
    ''' RUBROCLIENTE runs only after the key passes the StringCadena filter.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

                Me.cmdGrabar.Focus()
                KeyAscii = 0

            End If
            If KeyAscii = 42 Then
                Dim frmbuscarcod As New BuscarCodigo
                Dim sentfuncionBUS As New Funcion.Funcion
                CodigoBus = "CODRUBROCLIENTE"
                DescripcionBus = "DESRUBROCLIENTE"
                NumCodigoBus = "NUMRUBROCLIENTE"
                NombretablaBus = "RUBROCLIENTE"
                frmbuscarcod.Text = "Rubro Clientes"
                frmbuscarcod.ShowDialog()
                If frmbuscarcod.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim ParametroBusqueda As New parametros
                    ParametroBusqueda = frmbuscarcod.ResultadoBusqueda
                    TextBox25.Tag = ParametroBusqueda.CodBuscar
                    TextBox25.Text = sentFuncion.Descripcion_Tabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", TextBox25.Tag, EmpCodigo)
                    TextBox25.DataBindings.Clear()
                    Label49.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", TextBox25.Tag, EmpCodigo)
                    Label49.DataBindings.Clear()
                End If
                frmbuscarcod.Dispose()
                e.Handled = True
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Handled is set so the box doesn't process the arrow key again after focus moves; Down leads
    ''' to cmdGrabar, which ends the field order.
    ''' </summary>
    Private Sub TextBox25_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()

                e.Handled = True
            Case Keys.Down
                Me.cmdGrabar.Focus()

                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    ''' <summary>
    ''' Choosing the bare "@" switches the box to DropDown so a custom domain can be typed; every
    ''' other entry locks it to DropDownList. The -1 guard returns before SelectedItem is read when
    ''' nothing is selected.
    ''' </summary>
    Private Sub ComboBoxCorreo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxCorreo.SelectedIndexChanged

        If ComboBoxCorreo.SelectedIndex = -1 Then Return
        If Me.ComboBoxCorreo.SelectedItem.ToString = "@" Then
            Me.ComboBoxCorreo.DropDownStyle = ComboBoxStyle.DropDown
        Else
            Me.ComboBoxCorreo.DropDownStyle = ComboBoxStyle.DropDownList
        End If

    End Sub

    ''' <summary>
    ''' Checking the Mayorista box looks up VENTASCONFIG for a CLIENTE matching TextBox1.Tag; a
    ''' positive result shows a notice and unchecks the box. Unchecking is never refused.
    ''' </summary>
    Private Sub CheckBox1_Click(sender As System.Object, e As System.EventArgs) Handles CheckBox1.Click

        If Me.CheckBox1.Checked = True Then
            Dim cantidad_registro As Integer = sentFuncion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "CLIENTE", TextBox1.Tag, EmpCodigo)
            If cantidad_registro > 0 Then
                Call Mensaje("No puede establecer este cliente como MAYORISTA")
                Me.CheckBox1.Checked = False
                Return

            End If
        End If

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub
    Private Sub subconsulta()

    End Sub
    ''' <summary>
    ''' Copies whichever identity number is present into the client code when the other box is
    ''' empty. With TextBox18 "1234567" and TextBox17 blank, TextBox2 becomes "1234567". When both
    ''' boxes or neither are filled, TextBox2 is left alone.
    ''' </summary>
    Private Sub TextBox18_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox18.Validated
        If TextBox18.Text.Trim = "" Then
            If TextBox17.Text.Trim <> "" Then
                TextBox2.Text = TextBox17.Text.Trim
            End If
        Else
            If TextBox17.Text.Trim = "" Then
                TextBox2.Text = TextBox18.Text.Trim
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty RUC passes, and text without a hyphen is refused. Otherwise the check digit is
    ''' compared with getDV computed from everything before the last hyphen. Each failure shows a
    ''' message box and moves focus back to the box.
    ''' </summary>
    Private Sub TextBox17_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox17.Validated
        Dim ruc As String = TextBox17.Text.Trim
        If ruc = "" Then Return
        If Not ruc.Contains("-") Then
            MsgBox("El RUC debe contener el guión (-).", MsgBoxStyle.Exclamation)
            TextBox17.Focus()
            Return
        End If

        ' This test looks at the text after the last hyphen, where the check digit is read below.
        ' With "123-45-6", the last part is "6", so it passes and the split at the last hyphen decides.
        Dim partes() As String = ruc.Split("-")
        If partes.Length < 2 OrElse partes(partes.Length - 1).Trim = "" Then
            MsgBox("Falta el dígito verificador del RUC.", MsgBoxStyle.Exclamation)
            TextBox17.Focus()
            Return
        End If

        ' Only one character after the last hyphen is read. For "80012345-6", numeroRuc is
        ' "80012345" and dvIngresado is "6"; for "80012345-67", dvIngresado is still "6" and the
        ' "7" is ignored.
        Dim numeroRuc As String = ruc.Substring(0, ruc.LastIndexOf("-"))
        Dim dvIngresado As String = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
        Dim dvCalculado As String = sentFuncion.getDV(numeroRuc)

        If dvCalculado <> dvIngresado Then
            MsgBox("El dígito verificador ingresado es incorrecto.", MsgBoxStyle.Exclamation)
            TextBox17.Focus()
            Return
        End If
    End Sub

    ''' <summary>
    ''' Enter in the email box goes on to TextBox8; the arrow keys below move between TextBox6 and
    ''' TextBox8.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()

            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

End Class
End Namespace
