' Collects branch, client and date ranges for a report, checks them and turns them into an SQL
' condition fragment. On load it sets fonts, colours and an Escape-to-close handler on the child
' controls, fills the default branch, and restores window state and gradient colours from an XML
' settings file beside the executing assembly. Closing writes those settings back to the same
' keys. cmdMostrar runs Validaciones, then ArmarCondicion fills the condiciones field, and only
' then calls infCompraCliente. Key handlers let Enter, the arrow keys and '*' move between fields,
' open lookups or insert today's date.
Imports System.ComponentModel
Imports System.Xml
Namespace stock
Partial Public Class RangoCompraCliente
    Private SentInformes As New SentInformes.Informes 'Objeto SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Holds the SQL filter built by ArmarCondicion. It is reset on every build, so it always
    ''' reflects the criteria at the moment Mostrar was pressed.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As New Funcion.Sistema()
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color1 and Color2 are assigned only in ColorChanged, and Linea_Closing saves whatever they
    ''' hold into the settings file.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private canDecimales As Integer

#Region "Declaracion de Funcion o Procedimiento"
    ''' <summary>
    ''' Runs for either colour picker. Refresh repaints the gradient at once, and the current colour
    ''' names are kept so Linea_Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Force a Repaint
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right. The empty Catch swallows brush errors, such as a
    ''' zero-size client area when minimized, so painting never throws.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim bg As Brush
        Try
            bg = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bg, Me.ClientRectangle)
        Catch
        Finally
            If bg IsNot Nothing Then bg.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient depends on ClientRectangle, so a resize forces a full repaint to stretch it to
    ''' the new size.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the add entries under configuration/Usuario as key/value pairs. A RangoVentasPorRubro
    ''' value of "1" maximizes the window, and any other value gives a normal window. The two colour
    ''' keys set the gradient pickers. Keys that are absent leave the designer values in place.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = asm.Location
        Dim dir As String = path
        dir = System.IO.Path.GetDirectoryName(path)
        Dim miArchivo As New IO.FileInfo(dir & "\ElriVo.xml")
        Dim Xmldoc As New XmlDocument
        Dim tmpNODETemp As XmlNode
        'CargaR el XML
        Xmldoc.Load(miArchivo.FullName)
        ' Each add node must carry both key and value attributes; GetNamedItem on a missing one
        ' would fail on the .Value access.
        For Each tmpNODETemp In Xmldoc("configuration")("Usuario")
            If tmpNODETemp.Name = "add" Then
                If tmpNODETemp.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubro" Then
                    If tmpNODETemp.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If tmpNODETemp.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor1" Then
                    ' Colours are kept by name, or as ARGB hex when the colour has no name.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(tmpNODETemp.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If tmpNODETemp.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(tmpNODETemp.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same file and keys. It stores "1" or "0" for the window state
    ''' and the stored colour names, then saves the whole document. Entries whose key is missing
    ''' from the file are not created.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = asm.Location
        Dim dir As String = path
        dir = System.IO.Path.GetDirectoryName(path)
        Dim miArchivo As New IO.FileInfo(dir & "\ElriVo.xml")
        Dim Xmldoc As New XmlDocument
        Dim tmpNODETemp As XmlNode
        'CargaR el XML
        Xmldoc.Load(miArchivo.FullName)
        For Each tmpNODETemp In Xmldoc("configuration")("Usuario")
            If tmpNODETemp.Name = "add" Then
                If tmpNODETemp.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubro" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        tmpNODETemp.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        tmpNODETemp.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If tmpNODETemp.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor1" Then
                    tmpNODETemp.Attributes.GetNamedItem("value").Value = Color1
                End If
                If tmpNODETemp.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor2" Then
                    tmpNODETemp.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Xmldoc.Save(miArchivo.FullName)
    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl by the runtime type name. Input controls use TAMANO1
    ''' with CONCOLOR1, labels and group boxes use TAMANO2 with CONCOLOR2, check boxes use TAMANO1
    ''' with CONCOLOR4, and buttons and TxtMoneda use TAMANO3 with CONCOLOR3. Each size gets 0.25
    ''' added. Controls nested deeper, for example inside a GroupBox, are not visited.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sys As New Funcion.Funcion
        Dim fontsize As Single = Principal.TAMANO1 + 0.25
        Dim fontsize1 As Single = Principal.TAMANO2 + 0.25
        Dim fontsize2 As Single = Principal.TAMANO3 + 0.25
        Dim fontsize3 As Single = Principal.TAMANO4 + 0.25
        For Each x As Control In elControl.Controls
            If x.GetType.Name = "TextBox" Or x.GetType.Name = "RadioButton" Or x.GetType.Name = "TxtConta" Or x.GetType.Name = "ComboBox" Then
                x.Font = New Font("Microsoft Sans Serif", fontsize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The ARGB colour is rebuilt from the red, green and blue parts that sys extracts
                ' from the stored colour value, each narrowed to a Byte.
                x.ForeColor = System.Drawing.Color.FromArgb(CType(sys.ColorRed(Principal.CONCOLOR1), Byte), CType(sys.ColorGreen(Principal.CONCOLOR1), Byte), CType(sys.ColorBlue((Principal.CONCOLOR1)), Byte))
            End If
            If x.GetType.Name = "Label" Or x.GetType.Name = "GroupBox" Then
                x.Font = New Font("Microsoft Sans Serif", fontsize1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(CType(sys.ColorRed(Principal.CONCOLOR2), Byte), CType(sys.ColorGreen(Principal.CONCOLOR2), Byte), CType(sys.ColorBlue((Principal.CONCOLOR2)), Byte))
            End If
            'CheckBox
            If x.GetType.Name = "CheckBox" Then
                x.Font = New Font("Microsoft Sans Serif", fontsize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(CType(sys.ColorRed(Principal.CONCOLOR4), Byte), CType(sys.ColorGreen(Principal.CONCOLOR4), Byte), CType(sys.ColorBlue((Principal.CONCOLOR4)), Byte))
            End If
            'Butns´
            If x.GetType.Name = "Button" Then
                x.Font = New Font("Microsoft Sans Serif", fontsize2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(CType(sys.ColorRed(Principal.CONCOLOR3), Byte), CType(sys.ColorGreen(Principal.CONCOLOR3), Byte), CType(sys.ColorBlue((Principal.CONCOLOR3)), Byte))
            End If
            If x.GetType.Name = "TxtMoneda" Then
                x.Font = New Font("Microsoft Sans Serif", fontsize2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(CType(sys.ColorRed(Principal.CONCOLOR3), Byte), CType(sys.ColorGreen(Principal.CONCOLOR3), Byte), CType(sys.ColorBlue((Principal.CONCOLOR3)), Byte))
            End If
            If x.GetType.Name = "Combobox" Then
                x.Font = New Font("Microsoft Sans Serif", fontsize2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(CType(sys.ColorRed(Principal.CONCOLOR3), Byte), CType(sys.ColorGreen(Principal.CONCOLOR3), Byte), CType(sys.ColorBlue((Principal.CONCOLOR3)), Byte))
            End If
            ' Every direct child gets the Escape handler, so Esc closes the form from any of them.
            ' Boxes with their own KeyPress handler run both.
            AddHandler x.KeyPress, AddressOf Salir
        Next

    End Sub
    ''' <summary>
    ''' ASCII 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim CharAscci As Short
        'Convierte a Ascii
        CharAscci = Asc(e.KeyChar)
        If CharAscci = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' "0" is the sentinel meaning nothing to report. The helper functions in the Validated
    ''' handlers return it when all is well, so only real messages raise the auto-hiding popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then 'ventana emergente
            WinPopup1.WinPopupTitulo = "ElriVo"    'titulo del wimpopup
            WinPopup1.WinPopupMensaje = mensaje_desplegar  'mensaje del winpopup
            WinPopup1.WinPopupAutoHide = True   'ocultar automatico
            WinPopup1.WinPopupGosthSpeed = 25 'velocidad
            WinPopup1.WinPopupAutoShow = True   'visibilidad
            WinPopup1.WinPopupGosth = True  'efecto fantasma
        End If
    End Sub
    ''' <summary>
    ''' Resets the criteria. cargarsucursal then puts the user's own branch into both branch boxes,
    ''' and Fecha2 is set to today. With Fecha1 left empty, the default date filter is "up to today"
    ''' for the current branch only.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Fecha1.Clear()
        Fecha2.Clear()
        Label7.Text = ""
        Label8.Text = ""
        Label11.Text = ""
        Label10.Text = ""
        cargarsucursal()
        Fecha2.Text = Now.ToShortDateString
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the visible captions and tooltips in code rather than relying on designer text.
    ''' </summary>
    Public Sub texto()
        Label13.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label1.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
#End Region

    Private Sub InformeProductos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters. Handlers and fonts come first. Limpiar clears the criteria and texto
        ' writes the captions. Configuraciones runs last so saved colours
        ' and window state replace the designer values.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' ArmarCondicion runs only after Validaciones passes, so condiciones is never built from an
    ''' inverted range.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infCompraCliente()
        End If
    End Sub
    ''' <summary>
    ''' Each pair of boxes gives one of four results: both bounds, only a lower bound, only an upper
    ''' bound, or no clause. Every fragment starts with "AND " and ends with a space, so the string
    ''' can be appended after an existing WHERE. For example, branch "1" to empty gives "AND
    ''' S.NUMSUCURSAL &gt;= '1' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        'Sucursal
        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' Single quotes in the typed text are doubled so they stay inside the SQL string
            ' literal.
            condiciones += "AND S.NUMSUCURSAL >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones += "AND S.NUMSUCURSAL >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones += "AND S.NUMSUCURSAL <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If

        'Cliente
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones += "AND CLI.NUMCLIENTE >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' AND CLI.NUMCLIENTE <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones += "AND CLI.NUMCLIENTE >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones += "AND CLI.NUMCLIENTE <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If
        'Fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are passed as the control's FechaCadena text and converted on the server by
            ' CAST to DATETIME.
            condiciones += "AND V.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME) AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "") Then
            condiciones += "AND V.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME) "
        End If
        If (Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "") Then
            condiciones += "AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' For each range where both ends are filled, it compares numerically when both ends are
    ''' numeric and as strings otherwise. For "9" and "10", Val gives 9 &gt; 10 false, so the range
    ''' passes, whereas a string comparison would reject it. On failure it shows the message,
    ''' focuses the Hasta field and stops at the first error.
    ''' </summary>
    Public Function Validaciones() As Boolean
        'VALIDACIONES: Desde no puede superar al hasta'
        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox5.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If TextBox5.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If
        'VALIDACIONES DE FECHAS
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are compared only when both are given; a single bound is always accepted.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Enter moves to TextBox2. '*' opens the client lookup, and a nonzero Campo_clave_tablas
    ''' afterwards counts as a selection whose key, number and description go into Tag, Text and
    ''' Label7. Setting KeyAscii to 0 marks the key handled so the '*' is not typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "") 'PROPIO FORM
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox1_KeyPress for the Hasta client box: the result goes to Label8, and Enter
    ''' moves on to Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "") 'PROPIO FORM
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' '*' fills today's short date instead of being typed; Enter advances to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Fecha1.Text = Now.ToShortDateString
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the last criterion jumps to the Mostrar button, and '*' inserts today's date.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Fecha2.Text = Now.ToShortDateString
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The Up and Down arrows walk a ring of fields: TextBox5, TextBox4, TextBox1, TextBox2,
    ''' Fecha1, Fecha2 and back to TextBox5. The other KeyDown handlers follow the same ring.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from Fecha2 wraps to the first branch box, closing the arrow-key ring.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Asks Descripcion_Tabla for the NUMSUCURSAL and DESSUCURSAL of the SUCURSAL row keyed by
    ''' CODSUCURSAL, using the current Principal.SucCodigo and EmpCodigo. It copies both into the
    ''' Hasta box and its label as well, so the default range covers exactly one branch.
    ''' </summary>
    Private Sub cargarsucursal()
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        TextBox4.Text = TextBox5.Text
        Label10.Text = Label11.Text
    End Sub
    ''' <summary>
    ''' Branch Desde box: '*' opens the SUCURSAL lookup with the same selection rule as the client
    ''' boxes, and Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "") 'PROPIO FORM
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Branch Hasta box: Enter continues to the client range at TextBox1.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "") 'PROPIO FORM
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' After the value is accepted, descripcion_rango refreshes the label from CLIENTES, and
    ''' validacion_rango_informe checks the pair in Desde, Hasta order. Both results go through
    ''' Mensaje, which ignores "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox1, Me.Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox2, Me.Label8, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))
    End Sub
    ''' <summary>
    ''' Branch boxes pass TextBox5 first because it is the Desde end of the branch range.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox4, Me.Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox5, Me.TextBox4))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox5, Me.Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox5, Me.TextBox4))
    End Sub

End Class
End Namespace
