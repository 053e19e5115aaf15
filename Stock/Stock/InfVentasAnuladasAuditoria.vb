' Collects a date range, an optional movement from a combo and an action choice, turns them into
' SQL condition text, and opens a report of cancelled sales in a separate viewer window. On load
' it styles the direct child controls from Principal's size and colour settings, resets the
' criteria, sets the captions, and then restores the window state and gradient colours from
' ElriVo.xml, which closing writes back. The criteria string lives in the condiciones field:
' Mostrar validates the dates, rebuilds condiciones, then passes it with the two date texts to the
' report query. The date boxes insert slashes automatically, accept an asterisk for today, and are
' normalised and checked when they lose focus.
Option Compare Text

Namespace stock
Partial Public Class InfVentasAnuladasAuditoria
    Dim SentInformes As New SentInformes.Informes
    Dim auditoria As New SentAuditoria.Auditoria
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL condition fragment built by ArmarCondicion and read by InformeVentasAnuladas; it is
    ''' reset at the start of each build, so it reflects only the criteria of the last Mostrar
    ''' click.
    ''' </summary>
    Dim condiciones As String = ""
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' ds1, newRow1 and i are working state for CargarCombo; i ends as the one-based position of
    ''' the blank row it appends.
    ''' </summary>
    Dim ds1 As DataSet
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml on closing; they stay
    ''' Nothing until a ColorChanged event fires.
    ''' </summary>
    Dim Color1, Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once, since OnPaintBackground reads the two pickers' colours directly.
        Me.Refresh()
        ' Colours are kept by name because Configuraciones restores them with Funcion.AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub


    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' in place of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As Brush = Nothing
        Try
            ' The inner Catch absorbs drawing failures, such as the exception LinearGradientBrush
            ' raises for a client area of zero width or height; the brush is disposed either way
            ' in Finally.
            Try
                gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If gradientBrush IsNot Nothing Then gradientBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched over the whole client rectangle, so any resize must repaint the
    ''' entire form, not just the exposed strip.
    ''' </summary>
    Private Sub RangoModuloSistema_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Only "add" nodes under
    ''' configuration/Usuario are read: value "1" maximizes the window, any other value gives the
    ''' normal state. Load throws if the file is absent.
    ''' </summary>
    Public Sub Configuraciones()
        ' Obtener el archivo 
        Dim miAssembly As System.Reflection.Assembly
        Dim miConfig As String
        miAssembly = Reflection.Assembly.GetExecutingAssembly()
        miConfig = miAssembly.Location
        Dim mydir As String = miConfig
        mydir = System.IO.Path.GetDirectoryName(miConfig)
        Dim fielname As New System.IO.FileInfo(mydir + "\ElriVo.xml")
        Dim docx As New Xml.XmlDocument
        docx.Load(fielname.FullName)
        Dim nodx As Xml.XmlNode
        ' The indexers give Nothing when configuration or Usuario is absent, so both elements must
        ' exist for the loop to run; each add node must also carry key and value attributes, since
        ' GetNamedItem results are used without checks.
        For Each nodx In docx("configuration")("Usuario")
            If nodx.Name = "add" Then
                If nodx.Attributes.GetNamedItem("key").Value = "RangoModuloSistema" Then
                    If nodx.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If nodx.Attributes.GetNamedItem("key").Value = "RangoModuloSistemaColor1" Then
                    TopLeftColor.Color() = Global.Funcion.Funcion.AColor(nodx.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodx.Attributes.GetNamedItem("key").Value = "RangoModuloSistemaColor2" Then
                    BottomRightColor.Color() = Global.Funcion.Funcion.AColor(nodx.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it finds the same three keys under configuration/Usuario and
    ''' overwrites their values with the current window state ("1" maximised, "0" otherwise) and the
    ''' captured colour names. It then saves the file in place. Keys absent from the file are not
    ''' added, and a missing file makes Load throw while the form closes.
    ''' </summary>
    Private Sub RangoModuloSistema_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Obtener el archivo 
        Dim miAssembly As System.Reflection.Assembly
        Dim miConfig As String
        miAssembly = Reflection.Assembly.GetExecutingAssembly()
        miConfig = miAssembly.Location
        Dim mydir As String = miConfig
        mydir = System.IO.Path.GetDirectoryName(miConfig)
        Dim fielname As New System.IO.FileInfo(mydir + "\ElriVo.xml")
        Dim docx As New Xml.XmlDocument
        docx.Load(fielname.FullName)
        Dim nodx As Xml.XmlNode
        For Each nodx In docx("configuration")("Usuario")
            If nodx.Name = "add" Then
                If nodx.Attributes.GetNamedItem("key").Value = "RangoModuloSistema" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodx.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodx.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodx.Attributes.GetNamedItem("key").Value = "RangoModuloSistemaColor1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last recorded; the pickers are
                    ' not read here.
                    nodx.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodx.Attributes.GetNamedItem("key").Value = "RangoModuloSistemaColor2" Then
                    nodx.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        docx.Save(fielname.FullName)
    End Sub

    ''' <summary>
    ''' Styles each control directly inside elControl by its runtime type name. TextBox,
    ''' RadioButton, TxtConta and ComboBox get TAMANO1 and CONCOLOR1; Label and GroupBox get TAMANO2
    ''' and CONCOLOR2; CheckBox gets TAMANO1 and CONCOLOR4; Button gets TAMANO3 and CONCOLOR3. Only
    ''' the immediate Controls collection is walked, so controls nested inside a container are not
    ''' reached.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        ' Each configured size is enlarged by a quarter point, so a TAMANO1 of 8 gives the input
        ' controls 8.25 pt.
        Dim newSize1 As Single = Principal.TAMANO1 + 0.25
        Dim newSize2 As Single = Principal.TAMANO2 + 0.25
        Dim newSize3 As Single = Principal.TAMANO3 + 0.25
        Dim newSize4 As Single = Principal.TAMANO4 + 0.25
        Dim vControl As Control
        For Each vControl In elControl.Controls
            ' The match is on the exact type name, so a derived control with a different name gets
            ' no styling.
            If vControl.GetType.Name = "TextBox" Or vControl.GetType.Name = "RadioButton" Or vControl.GetType.Name = "TxtConta" Or vControl.GetType.Name = "ComboBox" Then
                vControl.Font = New Font("Microsoft Sans Serif", newSize1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                vControl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            If vControl.GetType.Name = "Label" Or vControl.GetType.Name = "GroupBox" Then
                vControl.Font = New Font("Microsoft Sans Serif", newSize2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                vControl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If vControl.GetType.Name = "CheckBox" Then
                vControl.Font = New Font("Microsoft Sans Serif", newSize1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                vControl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If vControl.GetType.Name = "Button" Then
                vControl.Font = New Font("Microsoft Sans Serif", newSize3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                vControl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
            ' Every direct child, styled or not, gets the Escape handler, so Escape closes the
            ' form from any of them; controls with their own KeyPress handlers run both handlers.
            AddHandler vControl.KeyPress, AddressOf Salir
        Next vControl
    End Sub


    ''' <summary>
    ''' Asc of the Escape character is 27, the same value as Keys.Escape, so the typed character can
    ''' be compared with the key code.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Sub
    'Muestra el mensaje que se pasa como parámetro en el WinPopup
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" is treated as no message, and nothing is shown.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo() = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow() = True
            WinPopup1.WinPopupGosth() = True
        End If
    End Sub
    ''' <summary>
    ''' Binds ComboBox1 to the movement list from auditoria.Movimientos plus one appended row whose
    ''' ARCHIVO and VALOR are empty strings. It then selects that blank row, so by default no
    ''' movement filter applies.
    ''' </summary>
    Public Sub CargarCombo()
        ds1 = auditoria.Movimientos
        If ds1.Tables.Contains("Table") Then
            ' i is the one-based number of the row about to be added: with 3 existing rows, i
            ' becomes 4 and the new row sits at index i - 1 = 3.
            i = ds1.Tables("Table").Rows.Count + 1
            'creo una nueva fila
            newRow1 = ds1.Tables("Table").NewRow()

            'Agrego la nueva fila al DataSet
            ds1.Tables("Table").Rows.Add(newRow1)

            ds1.Tables("Table").Rows(i - 1)("ARCHIVO") = ""
            ds1.Tables("Table").Rows(i - 1)("VALOR") = ""
            ' The DataSource is the table itself, so the member paths are its column names (Mono's
            ' combo does not follow a "Table." path into a DataSet).
            ComboBox1.DataSource = ds1.Tables("Table")
            ComboBox1.DisplayMember = "ARCHIVO"
            ComboBox1.ValueMember = "VALOR"
            ' The blank row is last in the table, so Items.Count - 1 selects it; its empty VALOR
            ' makes ArmarCondicion skip the MOVIMIENTO clause.
            ComboBox1.SelectedIndex = ComboBox1.Items.Count - 1
        Else
            ' Without a table named Table, the combo keeps its previous binding and the user is
            ' asked to reopen the window.
            MessageBox.Show("Vuelva a cargar la ventana", "ATENCIÓN")
        End If

    End Sub
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox1.Focus()
        campo_clave_tablas = 0
        CargarCombo()
        RadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips at run time; the ampersands make M and L the access
    ''' keys of the two buttons.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        RadioButton1.Text = "Todos"
        RadioButton2.Text = "Insertar"
        RadioButton3.Text = "Modificar"
        RadioButton4.Text = "Eliminar"
        Label3.Text = "Archivo"
        GroupBox1.Text = "Accion"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Order matters: styling runs first, Limpiar binds the combo, texto sets the captions, and
    ''' Configuraciones runs last so the saved window state and colours replace the designer values.
    ''' </summary>
    Private Sub RangoModuloSistema_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before InformeVentasAnuladas because the report reads the
    ''' condiciones field it rebuilds; a failed validation leaves both untouched.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            InformeVentasAnuladas()
        End If

    End Sub
    ''' <summary>
    ''' Returns today's date as a two-digit day, two-digit month and four-digit year joined by
    ''' slashes, the same shape that the auto-slash typing in the date boxes produces.
    ''' </summary>
    Private Function funFecha() As String
        Dim mfecha As String = Format(Now, "dd")
        mfecha = mfecha & "/" & Format(Now, "MM")
        mfecha = mfecha & "/" & Format(Now, "yyyy")
        funFecha = mfecha
    End Function


    ''' <summary>
    ''' Builds the WHERE fragment from the criteria. Every clause starts with AND, so the text only
    ''' reads as SQL when appended after an existing condition; with no criteria set, it stays
    ''' empty. Single quotes in the inputs are doubled before they are placed inside SQL string
    ''' literals.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        Dim desde As String = TextBox1.Text.Trim.Replace("'", "''")
        Dim hasta As String = TextBox2.Text.Trim.Replace("'", "''")
        ' Date cases, tested on the trimmed text: both boxes filled gives BETWEEN desde AND hasta,
        ' only Hasta gives FECHA <= hasta, only Desde gives FECHA >= desde, and neither adds no
        ' date clause.
        If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length > 0 Then
            condiciones = condiciones & " AND FECHA BETWEEN CAST(" & "'" & desde & "'" & " " & "AS DATETIME) AND CAST(" & "'" & hasta & "'" & " " & "AS DATETIME)"
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length > 0 Then
            condiciones = condiciones & " AND FECHA <= CAST(" & "'" & hasta & "'" & " " & "AS DATETIME)"
        End If
        If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND FECHA >= CAST(" & "'" & desde & "'" & " " & "AS DATETIME)"
        End If
        ' The blank row appended by CargarCombo has VALOR "", so leaving it selected adds no
        ' MOVIMIENTO clause.
        If ComboBox1.SelectedValue <> "" Then
            Dim movimiento As String = Convert.ToString(Me.ComboBox1.SelectedValue).Replace("'", "''")
            condiciones = condiciones & "AND A.MOVIMIENTO = " & "'" & movimiento & "'" & " "
        End If

        If RadioButton2.Checked = True Then
            condiciones = condiciones & "AND A.INSERTAR = 1 "
        ElseIf RadioButton3.Checked = True Then
            condiciones = condiciones & "AND A.MODIFICAR = 1 "
        ElseIf RadioButton4.Checked = True Then
            condiciones = condiciones & "AND A.ELIMINAR = 1 "
        End If
    End Sub

    ''' <summary>
    ''' Checks only the order of the dates, and only when both boxes have text; an empty box always
    ''' passes. If neither text is numeric, two valid dates are compared as dates and anything else
    ''' as text, case-insensitively under Option Compare Text. If either text is numeric, both are
    ''' compared by Val.
    ''' </summary>
    Public Function Validaciones() As Boolean
        'Desde Fecha
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If Not IsNumeric(TextBox1.Text) And Not IsNumeric(TextBox2.Text) Then
                Dim desdeMayor As Boolean
                If IsDate(TextBox1.Text) And IsDate(TextBox2.Text) Then
                    desdeMayor = CDate(TextBox1.Text) > CDate(TextBox2.Text)
                Else
                    desdeMayor = TextBox1.Text > TextBox2.Text
                End If
                If desdeMayor Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                ' Example: Desde 10 and Hasta 9 are both numeric, Val gives 10 > 9, so the check
                ' fails, whereas a text comparison would have put "10" before "9".
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    'Abre a buscador de codigo
    Public Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        ' Publishes the table and field names through Principal's shared fields, opens
        ' BuscarCodigo modally, and on OK stores the chosen code in MdBuscador.campo_clave_tablas;
        ' cancelling leaves it at the 0 set here.
        Dim buscador As New BuscarCodigo
        Dim mFunciones As New Funcion.Funcion
        MdBuscador.campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        buscador.Text = nombre_tabla
        buscador.ShowDialog()
        If buscador.DialogResult = DialogResult.OK Then
            Dim result As parametros = buscador.ResultadoBusqueda
            MdBuscador.campo_clave_tablas = result.codBuscar
        End If
        ' The dialog is disposed only after ResultadoBusqueda has been read.
        buscador.Dispose()

    End Sub

    ''' <summary>
    ''' Allows only digits, slash, Backspace, Enter and asterisk; any other key is swallowed by
    ''' setting KeyAscii to 0 and then e.Handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim valido As Object
        valido = "0123456789/" & vbBack & vbCr & "*"

        If InStr(valido, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                ' Inserts the date separators: when a digit arrives with 2 or 5 characters already
                ' typed, a slash is appended first, so typing 1, 2, 0 gives "12/0" and the text
                ' follows dd/mm/yyyy.
                If Me.TextBox1.Text.Length = 2 Or Me.TextBox1.Text.Length = 5 Then
                    Me.TextBox1.AppendText("/")
                End If
            End If
            If KeyAscii = Keys.Enter Then

                TextBox2.Focus()
            End If
            ' The asterisk (code 42) replaces the text with today's date; Handled stops the
            ' asterisk itself from being inserted.
            If KeyAscii = 42 Then
                TextBox1.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filtering and slash insertion as TextBox1_KeyPress, but Enter moves on to ComboBox1 and
    ''' the asterisk fills the Hasta date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim valido As Object
        valido = "0123456789/" & vbBack & vbCr & "*"

        If InStr(valido, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If Me.TextBox2.Text.Length = 2 Or Me.TextBox2.Text.Length = 5 Then
                    Me.TextBox2.AppendText("/")
                End If
            End If
            If KeyAscii = Keys.Enter Then

                ComboBox1.Focus()

            End If
            If KeyAscii = 42 Then
                TextBox2.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Up and Down both move focus between the two date boxes.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox1.Focus()

        End Select
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
    ''' <summary>
    ''' Rewrites a parsable Desde in the form CStr gives a date under the current culture, then
    ''' warns if it falls after Hasta. Any conversion failure, including an unparsable Hasta, lands
    ''' in the Catch and sends focus back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length <> 0 Then
            Try
                Dim fecha_text As New DateTime
                fecha_text = CDate(TextBox1.Text)
                TextBox1.Text = CStr(fecha_text)
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox1.Text) > CDate(Me.TextBox2.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox1.Focus()
                    End If
                End If
            Catch ex As Exception
                Me.Mensaje("La fecha esta mal escrita")
                TextBox1.Focus()
            Finally

            End Try
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        'Hasta Fecha
        If TextBox2.Text.Trim <> "" Then
            ' Text that is not a date shows this message and then also fails CDate below, so the
            ' Catch message follows it.
            If Not IsDate(TextBox2.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox2.Focus()
            End If
        End If
        ' Normalises Hasta as TextBox1_Validated does and checks that it is not before Desde; an
        ' unparsable Desde also ends in the Catch.
        If TextBox2.Text.Trim.Length <> 0 Then
            Try
                Dim fecha_text As New DateTime
                fecha_text = CDate(TextBox2.Text)
                TextBox2.Text = CStr(fecha_text)
                If TextBox1.Text.Trim.Length <> 0 Then
                    'se comprueba que la fecha Desde sea menor que la Hasta
                    If CDate(TextBox1.Text) > CDate(Me.TextBox2.Text) Then
                        Me.Mensaje("La fecha Hasta debe ser mayor")
                        TextBox2.Focus()
                    End If
                End If
            Catch ex As Exception
                Me.Mensaje("La fecha esta mal escrita")
                TextBox2.Focus()
            End Try
        End If

    End Sub
    'Pasa el foco al siguiente control
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Keys outside Principal.StringCadena are swallowed, so Enter moves focus to RadioButton1
        ' only if that string contains the carriage return.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                RadioButton1.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub


    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
    End Sub
    Private Sub GroupBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Same filter as the combo; Enter inside the group moves focus to cmdMostrar.
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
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

    Dim mostrar As Boolean = True


    ''' <summary>
    ''' The sales cancelled between the dates (SentInformes.Informes.InfVentasAnuladasAuditoria) in
    ''' the cancelled sales report.
    ''' </summary>
    Private Sub InformeVentasAnuladas()
        ' Each call opens a new, non-modal, maximised viewer, so several reports can be open at
        ' once.
        Ver = New VerInformes
        reporte = New Reportes.InfRemisionesAnuladasVertical
        ' The untrimmed date texts are passed as well as condiciones, whose date clauses use the
        ' trimmed, quote-escaped values.
        reporte.SetDataSource(informe.InfVentasAnuladasAuditoria(TextBox1.Text, TextBox2.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
