' Builds a form that collects a branch range, a date range and a client range, checks them, and
' turns them into SQL filter fragments before calling infControlTarjeta. Each range field moves on
' with Enter, cycles with the arrow keys, and opens the BuscarCodigo dialog with an asterisk; the
' key chosen there fills the box through a DataSet binding and sets a description label. On load
' the form styles its direct child controls, clears the fields, sets the captions, and restores
' the window state and gradient colours from ElriVo.xml. On closing it writes those values back to
' the same file. Esc closes the form from the form itself or from any direct child.
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class PropuestaVentaTarjetas

    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Used by the key and Validated handlers for table lookups; AsignarEventos and buscar_tabla
    ''' each declare a local of the same name that hides this field.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion


    Private condicionesCobranza As String
    Private condicionesPendiente As String
    Private condicionesContado As String
    ''' <summary>
    ''' Filter fragments rebuilt by ArmarCondicion on each Mostrar click; Condiciones filters the
    ''' sale date and client alias C, while CondicionesCobros filters the payment date and client
    ''' alias CL.
    ''' </summary>
    Private Condiciones As String
    Private CondicionesCobros As String
    ''' <summary>
    ''' Colour names captured by ColorChanged; _Closing writes them under the form's Name plus
    ''' Color1 and Color2 in ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private canDecimales As Integer
    ''' <summary>
    ''' Reset to 0 by Limpiar.
    ''' </summary>
    Private TInforme As Integer

#Region "Guardar Configuracion"
    ''' <summary>
    ''' Handles both colour pickers and repaints at once, so OnPaintBackground draws the new
    ''' gradient without waiting for another invalidation.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Stores the colour by name so it can be written to the settings file on closing and
        ' rebuilt by Funcion.AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

#End Region

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor across the whole client
    ''' area in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimized; the empty Catch then skips painting, and Finally still disposes any brush
        ' that was created.
        Try
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched to ClientRectangle, so a resize needs a full repaint, not just the
    ''' newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Load throws if the file is missing, and every
    ''' add element under configuration/Usuario must carry key and value attributes.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Appload As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim aPath As String = Appload.Location
        Dim aFile As String = aPath
        ' The settings file is looked up beside the executing assembly, not in the current working
        ' directory.
        aFile = Path.GetDirectoryName(aPath)
        Dim fi As New System.IO.FileInfo(aFile & "\ElriVo.xml")
        Dim objXmlDocument As New XmlDocument
        objXmlDocument.Load(fi.FullName) 'Reads the XML file 
        Dim objXmlNode As XmlNode
        ' Both the configuration and Usuario elements must exist for the loop to run; children
        ' that are not add elements, such as XML comments, are skipped.
        For Each objXmlNode In objXmlDocument.Item("configuration").Item("Usuario")
            If objXmlNode.Name = "add" Then
                ' Keys are matched against the form's Name: the bare Name holds the window state,
                ' where "1" means maximized and any other value means normal, and Name plus Color1
                ' or Color2 holds a colour name turned back into a Color by Funcion.AColor.
                If objXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If objXmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(objXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(objXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
#Region "Guardar Configuracion"
    ''' <summary>
    ''' Mirrors Configuraciones: it walks the same add elements and overwrites only the values whose
    ''' keys already exist, so a form with no entries in the file gains none. The window state is
    ''' stored as "1" when maximized and "0" otherwise, so a minimized form saves "0".
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Appload As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim aPath As String = Appload.Location
        Dim aFile As String = aPath
        aFile = Path.GetDirectoryName(aPath)
        Dim fi As New System.IO.FileInfo(aFile & "\ElriVo.xml")
        Dim objXmlDocument As New XmlDocument
        objXmlDocument.Load(fi.FullName) 'Reads the XML file 
        Dim objXmlNode As XmlNode
        For Each objXmlNode In objXmlDocument.Item("configuration").Item("Usuario")
            If objXmlNode.Name = "add" Then
                If objXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        objXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold colour names only after ColorChanged has run during
                    ' this session.
                    objXmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    objXmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file in place; entries for other forms under Usuario are written
        ' back exactly as they were loaded.
        objXmlDocument.Save(fi.FullName)
    End Sub
#End Region

    ''' <summary>
    ''' Styles and wires the direct children of elControl: each one gets the Salir Esc handler, and
    ''' its font and fore colour are chosen by its exact runtime type name. Controls nested inside a
    ''' GroupBox or panel are not visited, and derived types with other names are left unchanged.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        ' Each size gets a quarter point added; for example, a TAMANO1 of 8 yields an 8.25 point
        ' font.
        Dim tamanoLetra1 As Single = CSng(TAMANO1 + 0.25)
        Dim tamanoLetra2 As Single = CSng(TAMANO2 + 0.25)
        Dim tamanoLetra3 As Single = CSng(TAMANO3 + 0.25)
        Dim tamanoLetra4 As Single = CSng(TAMANO4 + 0.25)
        ' The container itself also closes on Esc, not only its children.
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each unControl As Control In elControl.Controls
            AddHandler unControl.KeyPress, AddressOf Salir
            ' Input controls take size 1 with CONCOLOR1; Label and GroupBox take size 2 with
            ' CONCOLOR2, CheckBox takes size 1 with CONCOLOR4, and Button and TxtMoneda take size
            ' 3 with CONCOLOR3.
            If unControl.GetType.Name = "TextBox" Or _
            unControl.GetType.Name = "RadioButton" Or _
            unControl.GetType.Name = "TxtConta" Or _
            unControl.GetType.Name = "ComboBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each channel from sentFuncion is converted to Byte before FromArgb, so a value
                ' outside 0 to 255 raises an overflow exception here.
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If unControl.GetType.Name = "Label" Or _
                                unControl.GetType.Name = "GroupBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
            If unControl.GetType.Name = "TxtMoneda" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
            If unControl.GetType.Name = "Combobox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closes the form on Esc, ASCII 27; AsignarEventos attaches it to the form and to each direct
    ''' child, so it runs alongside the field-specific KeyPress handlers.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows text in the WinPopup1 notice under a fixed title, fading out automatically; the string
    ''' "0" means no message, so callers can pass the results of descripcion_rango and a date
    ''' control's Mensaje unchanged.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the criteria to their start state: all four range boxes and their description labels
    ''' blank, both dates set to today, TInforme 0 and RadioButton1 selected, with focus on the
    ''' first branch box.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        ' ResetText clears any previous value before the date text is set to today's short date in
        ' the current culture.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        TInforme = 0
        RadioButton1.Checked = True
        TextBox1.Focus()
    End Sub


    ''' <summary>
    ''' Sets the captions of the range labels and the two buttons, with ampersands giving Alt
    ''' shortcuts, plus the button tooltips.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        Label5.Text = "Desde Cliente"
        Label6.Text = "Hasta Cliente"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub


    ''' <summary>
    ''' Order matters: styling and Esc wiring come first, then the fields are cleared and captioned,
    ''' and Configuraciones runs last so the saved window state and colours override the designer
    ''' values.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Opens BuscarCodigo modally after storing the table and column names in shared variables.
    ''' Campo_clave_tablas is reset to 0 first, so a cancelled search leaves 0, and the callers then
    ''' look up key 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim zfrmbuscador As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        zfrmbuscador.Text = nombre_tabla
        zfrmbuscador.ShowDialog()
        If zfrmbuscador.DialogResult = Windows.Forms.DialogResult.OK Then
            ' The result is read before Dispose, because the dialog object is released right after
            ' this block.
            Dim parm As parametros = zfrmbuscador.ResultadoBusqueda
            Campo_clave_tablas = parm.CodBuscar
        End If
        zfrmbuscador.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox2. An asterisk opens the branch search, rebinds Text to the row
    ''' fetched for the chosen key, and fills Label18 with its description, where a returned "0" is
    ''' shown as blank. Setting Handled keeps the asterisk out of the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox2.Focus()
        End If
        If keyAscii = 42 Then
            Dim ds As DataSet = New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Old bindings are cleared first, since WinForms allows only one binding per property
            ' and adding a second for Text would throw.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ' The binding path Table.NUMCODIGO needs the DataSet from DsRecorrerTabla to hold a
            ' table named Table with a NUMCODIGO column.
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch bound, same steps as TextBox1 with the description in Label30; Enter moves to
    ''' Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Fecha1.Focus()
        End If
        If keyAscii = 42 Then
            Dim ds As DataSet = New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On the date boxes an asterisk only re-shows the control's own Mensaje; Enter moves to
    ''' Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Fecha2.Focus()
        End If
        If keyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox5.Focus()
        End If
        If keyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Client search: the description column is an SQL expression joining the trimmed surname and
    ''' name, passed as text both to the search dialog and to Descripcion_Tabla.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox6.Focus()
        End If
        If keyAscii = 42 Then
            Dim ds As DataSet = New DataSet
            Call buscar_tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 2)
            TextBox5.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then
                Label20.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper client bound with its description in Label32; Enter moves focus to cmdMostrar.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If keyAscii = 42 Then
            Dim ds As DataSet = New DataSet
            Call buscar_tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 2)
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label32.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            If Label32.Text = "0" Then
                Label32.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down cycle focus through the six fields as a ring: TextBox1, TextBox2, Fecha1,
    ''' Fecha2, TextBox5, TextBox6 and back to TextBox1, so Up from TextBox1 wraps to TextBox6.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' After focus leaves the box, descripcion_rango receives the box, Label18, the branch columns
    ''' and EmpCodigo; its returned text goes to Mensaje, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim mensajeRango As String
        mensajeRango = sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Call Mensaje(mensajeRango)
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim mensajeRango As String
        mensajeRango = sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Call Mensaje(mensajeRango)
    End Sub

    ''' <summary>
    ''' Re-shows the date control's own message each time focus leaves it.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Client variant of the branch check, using the concatenated name expression as the
    ''' description column and Label20.
    ''' </summary>
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim mensajeRango As String
        mensajeRango = sentFuncion.descripcion_rango(TextBox5, Label20, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo)
        Call Mensaje(mensajeRango)
    End Sub

    Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim mensajeRango As String
        mensajeRango = sentFuncion.descripcion_rango(TextBox6, Label32, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo)
        Call Mensaje(mensajeRango)
    End Sub

    ''' <summary>
    ''' Runs the report only when Validaciones passes; ArmarCondicion rebuilds both filter strings
    ''' from the current fields just before infControlTarjeta is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            Call ArmarCondicion()
            Call infControlTarjeta()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example, a'b
    ''' becomes a''b. Nothing is returned unchanged.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        If valor Is Nothing Then
            Return valor
        End If
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds both strings from scratch. Every fragment starts with AND, so each string can only
    ''' follow an existing WHERE condition, and an empty range adds nothing. Each range has three
    ''' cases: with both bounds it adds &gt;= and &lt;=, with only the lower it adds &gt;=, and with
    ''' only the upper it adds &lt;=.
    ''' </summary>
    Private Sub ArmarCondicion()
        Condiciones = ""
        CondicionesCobros = ""
        'SUCURSAL
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Example: branches 2 and 5 produce " AND S.NUMSUCURSAL >= '2' AND S.NUMSUCURSAL <=
            ' '5' " in both strings, since the branch alias S is shared.
            Condiciones = Condiciones + " AND S.NUMSUCURSAL >= '" & (TextoSql(Me.TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text.Trim) & "' ")
            CondicionesCobros = CondicionesCobros + " AND S.NUMSUCURSAL >= '" & (TextoSql(Me.TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text.Trim) & "' ")
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            Condiciones = Condiciones + " AND S.NUMSUCURSAL >= '" & (TextoSql(Me.TextBox1.Text.Trim) & "' ")
            CondicionesCobros = CondicionesCobros + " AND S.NUMSUCURSAL >= '" & (TextoSql(Me.TextBox1.Text.Trim) & "' ")
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones + " AND S.NUMSUCURSAL <= '" & (TextoSql(Me.TextBox2.Text.Trim) & "' ")
            CondicionesCobros = CondicionesCobros + " AND S.NUMSUCURSAL <= '" & (TextoSql(Me.TextBox2.Text.Trim) & "' ")
        End If
        'FECHA
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates filter V.FECHAVENTA in Condiciones and PT.FECHAPAGO in CondicionesCobros;
            ' FechaCadena is cast to DATETIME by the server, so its text must be in a format the
            ' server parses.
            Condiciones = Condiciones + " AND V.FECHAVENTA BETWEEN CAST('" & (TextoSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) AND CAST('" & (TextoSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "))
            CondicionesCobros = CondicionesCobros + " AND PT.FECHAPAGO BETWEEN CAST('" & (TextoSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) AND CAST('" & (TextoSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "))
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Condiciones = Condiciones + " AND V.FECHAVENTA >= CAST('" & (TextoSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) ")
            CondicionesCobros = CondicionesCobros + " AND PT.FECHAPAGO >= CAST('" & (TextoSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) ")
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Condiciones = Condiciones + " AND V.FECHAVENTA <= CAST('" & (TextoSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) ")
            CondicionesCobros = CondicionesCobros + " AND PT.FECHAPAGO <= CAST('" & (TextoSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) ")
        End If
        'CLIENTE
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            ' The client bounds go against alias C in Condiciones and alias CL in
            ' CondicionesCobros.
            Condiciones = Condiciones + " AND C.NUMCLIENTE >= '" & (TextoSql(Me.TextBox5.Text.Trim) & "' AND C.NUMCLIENTE <= '" & (TextoSql(Me.TextBox6.Text.Trim) & "' "))
            CondicionesCobros = CondicionesCobros + " AND CL.NUMCLIENTE >= '" & (TextoSql(Me.TextBox5.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & (TextoSql(Me.TextBox6.Text.Trim) & "' "))
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            Condiciones = Condiciones + " AND C.NUMCLIENTE >= '" & (TextoSql(Me.TextBox5.Text.Trim) & "' ")
            CondicionesCobros = CondicionesCobros + " AND CL.NUMCLIENTE >= '" & (TextoSql(Me.TextBox5.Text.Trim) & "' ")
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones + " AND C.NUMCLIENTE <= '" & (TextoSql(Me.TextBox6.Text.Trim) & "' ")
            CondicionesCobros = CondicionesCobros + " AND CL.NUMCLIENTE <= '" & (TextoSql(Me.TextBox6.Text.Trim) & "' ")
        End If
    End Sub

    ''' <summary>
    ''' Checks that each range with both bounds filled is not reversed; on the first reversed range
    ''' it shows the message, focuses the upper bound and returns False. Ranges with one bound or
    ''' none always pass.
    ''' </summary>
    Public Function Validaciones() As Boolean
        'SUCURSAL
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Branch and client bounds are compared as text, so a lower bound of 9 with an upper
            ' bound of 10 is rejected, because "9" sorts after "10".
            If TextBox1.Text > TextBox2.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        'FECHA
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The presence test uses FechaCadena, but the comparison converts the displayed Text
            ' with CDate, which parses according to the current culture.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If
        'CLIENTE
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        Return True
    End Function

End Class
End Namespace
