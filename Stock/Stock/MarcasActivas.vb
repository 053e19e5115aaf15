' Windows Forms filter screen for the "Marcas Activas" report. The user picks a branch and an
' optional "desde/hasta" range of LINEA numbers, either by typing them or by pressing '*' to open
' a lookup dialog. On Mostrar, the inputs are checked, turned into an SQL condition string and
' passed to the report builder. Load applies fonts, colours and the Escape-to-close handler,
' clears the fields, sets captions and restores the saved window state and gradient colours from
' ElriVo.xml. Closing writes those settings back to the same file.
Imports Funcion.Funcion

Namespace stock
Partial Public Class MarcasActivas
    Private SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' ArmarCondicion1 empties these three strings along with Condiciones on every run.
    ''' </summary>
    Dim condicionesCobranza As String
    Dim condicionesPendiente As String
    Dim condicionesContado As String
    ''' <summary>
    ''' Holds the "AND ..." fragments built by ArmarCondicion1; infMarcasActivas passes it to the
    ''' report.
    ''' </summary>
    Dim Condiciones As String
    ''' <summary>
    ''' Colour names that _Closing stores under the form's Color1 and Color2 keys; ColorChanged is
    ''' the only code here that assigns them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Reset to 0 by Limpiar.
    ''' </summary>
    Dim TInforme As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints so the gradient background picks up the new colour at once, then keeps the colour
    ''' names for _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        'Repintar el form
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, for example
            ' while minimized; the empty Catch then just skips painting.
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, ClientRectangle)
        Catch
        Finally
            ' The brush may still be Nothing if its constructor threw, so it is disposed only when
            ' it was created.
            If Not IsNothing(lgBrush) Then
                lgBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A gradient painted over the client rectangle must be redrawn in full when the size
        ' changes, or stale stripes would remain.
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, the "add"
    ''' entry keyed with the form Name holds "1" for maximized and anything else for normal. The
    ''' keys Name &amp; "Color1" and Name &amp; "Color2" hold colour names for the gradient. Every
    ''' "add" element needs both key and value attributes.
    ''' </summary>
    Public Sub Configuraciones()
        Dim DireccionLectura As Reflection.Assembly
        Dim Direccion As String = ""
        Dim PathTest As String = ""
        Dim Rpt As System.Xml.XmlNode
        Dim Archivo As System.IO.FileInfo
        Dim DirApp As String
        Dim XmlDoc As New System.Xml.XmlDocument
        DireccionLectura = System.Reflection.Assembly.GetExecutingAssembly                      'Busco el EXE
        Direccion = DireccionLectura.Location                        'Me devuelve el Path donde esta ubicado
        PathTest = Direccion
        DirApp = System.IO.Path.GetDirectoryName(Direccion)                    'Me devuelve el Path donde esta ubicado
        Archivo = New System.IO.FileInfo(DirApp & "\ElriVo.xml")
        XmlDoc.Load(Archivo.FullName)
        ' XmlDoc("configuration")("Usuario") returns the first child element with each name; if
        ' either element is missing the result is Nothing and the loop throws.
        For Each Rpt In XmlDoc("configuration")("Usuario")
            If Rpt.Name = "add" Then
                ' One entry can match at most one of the three keys, so all three checks run on
                ' each "add" element.
                If Rpt.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Rpt.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Rpt.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName does not throw on an unknown name; it returns a colour with
                    ' that name whose components are all zero.
                    TopLeftColor.Color = Color.FromName(Rpt.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Rpt.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(Rpt.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: it walks the same entries and rewrites only the values of keys
    ''' that already exist, then saves the file. Keys missing from the file are not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim DireccionLectura As Reflection.Assembly
        Dim Direccion As String = ""
        Dim PathTest As String = ""
        Dim Rpt As System.Xml.XmlNode
        Dim Archivo As System.IO.FileInfo
        Dim DirApp As String
        Dim XmlDoc As New System.Xml.XmlDocument
        DireccionLectura = System.Reflection.Assembly.GetExecutingAssembly                      'Busco el EXE
        Direccion = DireccionLectura.Location                        'Me devuelve el Path donde esta ubicado
        PathTest = Direccion
        DirApp = System.IO.Path.GetDirectoryName(Direccion)                    'Me devuelve el Path donde esta ubicado
        Archivo = New System.IO.FileInfo(DirApp & "\ElriVo.xml")
        XmlDoc.Load(Archivo.FullName)
        For Each Rpt In XmlDoc("configuration")("Usuario")
            If Rpt.Name = "add" Then
                If Rpt.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized, including Minimized, is stored as "0", which
                    ' Configuraciones restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Rpt.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Rpt.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Rpt.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Rpt.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Rpt.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Rpt.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves over the same file the settings were read from. An I/O failure here is not caught
        ' and surfaces during form closing.
        XmlDoc.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Hooks Escape-to-close on the control and on its direct children only, and restyles those
    ''' children by their exact runtime class name. Controls nested deeper, for example inside a
    ''' GroupBox, are neither hooked nor restyled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        ' Each base size is raised by a quarter point; a base of 8 gives 8.25.
        Dim TamanoLetra1 As Single = TAMANO1 + 0.25
        Dim TamanoLetra2 As Single = TAMANO2 + 0.25
        Dim TamanoLetra3 As Single = TAMANO3 + 0.25
        Dim TamanoLetra4 As Single = TAMANO4 + 0.25
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each controlHijo As Control In elControl.Controls
            AddHandler controlHijo.KeyPress, AddressOf Salir
            ' The type name comparison is exact and case-sensitive, so a subclass with a different
            ' class name gets no styling.
            If controlHijo.GetType().Name = "TextBox" Or controlHijo.GetType().Name = "RadioButton" Or
               controlHijo.GetType().Name = "TxtConta" Or controlHijo.GetType().Name = "ComboBox" Then
                controlHijo.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The colour is built from separate red, green and blue parts that sentFuncion
                ' returns for the given setting.
                controlHijo.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(CONCOLOR1), Byte), CType(sentFuncion.ColorGreen(CONCOLOR1), Byte), CType(sentFuncion.ColorBlue(CONCOLOR1), Byte))
            End If
            If controlHijo.GetType().Name = "Label" Or controlHijo.GetType().Name = "GroupBox" Then
                controlHijo.Font = New Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlHijo.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(CONCOLOR2), Byte), CType(sentFuncion.ColorGreen(CONCOLOR2), Byte), CType(sentFuncion.ColorBlue(CONCOLOR2), Byte))
            End If
            If controlHijo.GetType().Name = "CheckBox" Then
                controlHijo.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlHijo.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(CONCOLOR4), Byte), CType(sentFuncion.ColorGreen(CONCOLOR4), Byte), CType(sentFuncion.ColorBlue(CONCOLOR4), Byte))
            End If
            If controlHijo.GetType().Name = "Button" Then  'CAMBIO DE COLORES
                controlHijo.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlHijo.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), CType(sentFuncion.ColorBlue(CONCOLOR3), Byte))
            End If
            If controlHijo.GetType().Name = "TxtMoneda" Then  'CAMBIO DE COLORES
                controlHijo.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlHijo.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), CType(sentFuncion.ColorBlue(CONCOLOR3), Byte))
            End If
            If controlHijo.GetType().Name = "Combobox" Then  'CAMBIO DE COLORES
                controlHijo.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlHijo.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), CType(sentFuncion.ColorBlue(CONCOLOR3), Byte))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Key code 27 is Escape; it closes the form from any hooked control.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' A message of "0" shows nothing. The Validated handlers pass descripcion_rango's result
    ''' straight in, so a "0" from it means no popup. Any other text shows as an auto-hiding popup
    ''' titled "ElriVo".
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
    ''' Clears the three inputs and their description labels and returns focus to the branch box.
    ''' The Tag on TextBox1 is left as it was; the next validation or lookup replaces it.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label32.Text = ""
        TInforme = 0
        TextBox1.Focus()
    End Sub
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label5.Text = "Desde Marca"
        Label6.Text = "Hasta Marca"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours override the designer
    ''' values. AsignarEventos runs first, so the fonts are set before the captions appear.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Fills the search variables with the table and its field names, shows the BuscarCodigo dialog
    ''' modally and leaves the chosen key in Campo_clave_tablas.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim buscador As New BuscarCodigo
        Dim Fun As New Funcion.Funcion
        ' The key is reset first, so a cancelled dialog leaves 0 for the lookups that callers run
        ' right after.
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        buscador.Text = nombre_tabla
        buscador.ShowDialog()
        If buscador.DialogResult = DialogResult.OK Then
            Dim result As parametros
            result = buscador.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        ' ShowDialog does not dispose the form when it closes, so it is disposed here after the
        ' result has been read.
        buscador.Dispose()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter (13) moves on to the next box; '*' (42) opens the branch lookup.
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Old bindings are cleared first, because a second binding on the Text property would
            ' make Add throw.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' Binding Text to the NUMCODIGO column of the returned table shows the number of the
            ' chosen branch in the box.
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' Tag keeps the CODSUCURSAL code for the typed number; ArmarCondicion1 puts this Tag,
            ' not the text, into the filter.
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If Label18.Text = "0" Then Label18.Text = ""
            ' Handled stops the '*' itself from being typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same flow as TextBox1_KeyPress, but against LINEA for the "desde" value and with no Tag,
    ''' since the range filter uses the typed number directly.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            TextBox5.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then Label20.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' "Hasta" counterpart of TextBox5_KeyPress; Enter moves on to the Mostrar button.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label32.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            If Label32.Text = "0" Then Label32.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down cycle through the three boxes and wrap around: Up from the first box goes to the
    ''' last, and Down from the last goes to the first.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs after the focus leaves the box, so typed values get their description and, for the
    ''' branch, a fresh Tag code just as a '*' lookup does.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        TextBox1.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
    End Sub
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label20, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label32, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' ArmarCondicion1 must run before infMarcasActivas, because the report reads the Condiciones
    ''' field that it builds.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            Call ArmarCondicion1()
            infMarcasActivas()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Builds Condiciones as zero or more "AND ..." fragments. Example: branch Tag 3, desde "A1",
    ''' hasta blank gives "AND PS.CODSUCURSAL = 3  AND L.NUMLINEA &gt;= 'A1' ". All boxes blank
    ''' gives an empty string.
    ''' </summary>
    Private Sub ArmarCondicion1()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        ' The Tag is appended without quotes, so the filter compares the stored code, not the
        ' number shown in the box.
        If TextBox1.Text.Trim.Length <> 0 Then Condiciones = Condiciones & "AND PS.CODSUCURSAL = " & TextBox1.Tag & "  "
        ' Only one of the three range branches can match. Single quotes are doubled so the typed
        ' text stays inside its SQL literal.
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND L.NUMLINEA >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND L.NUMLINEA <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            Condiciones = Condiciones & "AND L.NUMLINEA >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND L.NUMLINEA <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
        End If
    End Sub
    ''' <summary>
    ''' The range check runs only when both ends are filled. A one-sided or empty range always
    ''' passes.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            ' The two values are compared as strings, not as numbers, so desde "B" with hasta "A"
            ' is rejected.
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>The lines with stock in the branch and range of ArmarCondicion1, in the report viewer.</summary>
    Private Sub infMarcasActivas()
        ' The title passed here is fixed. The filter is the Condiciones that ArmarCondicion1 built
        ' just before.
        VerListado(informe.infMarcasActivas(Condiciones, "Listado de Marcas Activas"))
    End Sub
End Class
End Namespace
