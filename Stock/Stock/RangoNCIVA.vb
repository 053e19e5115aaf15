' A Windows Forms screen collects three optional From/To ranges (branch in TextBox5/TextBox4,
' client in TextBox1/TextBox2, date in Fecha1/Fecha2), checks them, turns them into a SQL
' condition fragment in condiciones, and then calls infNCIVA. On Load it styles the controls,
' clears the inputs to their defaults, sets the captions and applies the window state and gradient
' colors read from ElriVo.xml. Closing writes those same three settings back to that file.
' Keyboard handling works the same way on each input: Enter moves forward, "*" opens a lookup or
' inserts today, the arrow keys cycle focus and Esc closes the form.
Imports Funcion.Funcion
Imports MetroFramework
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports CrystalDecisions.ReportSource
Imports SentInformes.Informes
Imports Funcion.Sistema

Namespace stock
Public Class RangoNCIVA
#Region " CODIGO GENERADO POR EL DISE헤DOR DE WINDOWS FORMS "

    Private SentInformes As New Global.SentInformes.Informes()
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' ArmarCondicion rebuilds this each time. Every clause starts with "AND " and ends with a
    ''' space, so clauses join in any combination, and an empty string means no filter at all.
    ''' </summary>
    Private condiciones As String = ""
    Private orden As String = ""
    Private existencia As Int64 = 0
    Private costo As Int64 = 0
    Private moneda_informe As Int64 = 0
    Private fecha_ingreso As Boolean

    Private ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet

    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Int32


#End Region

    ''' <summary>
    ''' Color1 and Color2 are only set here. Linea_Closing writes them back to the file, and
    ''' Configuraciones reads the names back with AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the gradient with the new colors. Color.Name returns a known color's
        ' name, or its ARGB value in hex for any other color, and AColor has to turn that text
        ' back into a color.
        Me.Refresh()
        Color1 = CStr(TopLeftColor.Color.Name.ToString)
        Color2 = CStr(BottomRightColor.Color.Name.ToString)
    End Sub

    ''' <summary>
    ''' The background is painted as a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush throws when the client rectangle has zero width or height, for example
    ''' when the form is minimized. The empty Catch then skips painting, and Finally still disposes
    ''' any brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brDraw As System.Drawing.Brush = Nothing

        Try
            brDraw = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brDraw, Me.ClientRectangle)
        Catch
        Finally
            If Not brDraw Is Nothing Then
                brDraw.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole ClientRectangle, so a resize has to repaint
    ''' everything. Without this, only newly exposed areas would redraw, and the old gradient would
    ''' stay visible in the rest.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. A missing file, a missing
    ''' configuration/Usuario element, or an add node without a key or value attribute raises an
    ''' exception out of Load.
    ''' </summary>
    Sub Configuraciones()
        ' The settings file is located next to the executing assembly's file, not in the current
        ' working directory. Linea_Closing uses the same path.
        Dim objFile As FileInfo
        Dim objXmlDocument As XmlDocument
        Dim PatchAplicacion As String

        Dim Matriz As [Assembly]
        Dim Patchando As String
        Matriz = [Assembly].GetExecutingAssembly()
        Patchando = Matriz.Location
        PatchAplicacion = Patchando
        PatchAplicacion = Path.GetDirectoryName(Patchando)
        objFile = New FileInfo(PatchAplicacion & "\ElriVo.xml")
        'Creamos el objeto XmlDocument
        objXmlDocument = New XmlDocument
        'Cargamos el fichero De Configuraciones
        objXmlDocument.Load(objFile.FullName)
        Dim objXmlNode As XmlNode
        Dim objXmlEnumerator As System.Collections.IEnumerator

        'Iniciamos el enumerado de nodos
        objXmlEnumerator = objXmlDocument("configuration")("Usuario").GetEnumerator()

        ' Only child nodes named add are examined, and each one is compared against three keys.
        ' Any key that is absent from the file leaves the designer's default window state or color
        ' in place.
        Do While (objXmlEnumerator.MoveNext())
            'Obtenemos el enumerador actual:
            objXmlNode = objXmlEnumerator.Current()
            'Recorremos todos los nodos add
            If objXmlNode.Name = "add" Then
                ' The value "1" maximizes the form and any other value gives a normal window. A
                ' stored "0" therefore opens the form normal.
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoNCIVA" Then
                    If objXmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The saved color text is turned back into a Color by AColor and applied to the
                ' picker, which also controls the painted background.
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoNCIVAColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(objXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoNCIVAColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(objXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Loop

    End Sub

    ''' <summary>
    ''' This mirrors Configuraciones: same file, same Usuario element, same three keys. It only
    ''' updates add nodes that already exist and never creates missing ones, so a key absent from
    ''' the file is never saved. Load raises the same exceptions described for Configuraciones.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objFile As FileInfo
        Dim objXmlDocument As XmlDocument
        Dim PatchAplicacion As String

        Dim Matriz As [Assembly]
        Dim Patchando As String
        Matriz = [Assembly].GetExecutingAssembly()
        Patchando = Matriz.Location
        PatchAplicacion = Patchando
        PatchAplicacion = Path.GetDirectoryName(Patchando)

        objFile = New FileInfo(PatchAplicacion & "\ElriVo.xml")
        'Creamos el objeto XmlDocument
        objXmlDocument = New XmlDocument
        'Cargamos el fichero De Configuraciones
        objXmlDocument.Load(objFile.FullName)
        Dim objXmlNode As XmlNode
        Dim objXmlEnumerator As System.Collections.IEnumerator

        'Iniciamos el enumerado de nodos
        objXmlEnumerator = objXmlDocument("configuration")("Usuario").GetEnumerator()
        Do While (objXmlEnumerator.MoveNext())
            'Obtenemos el enumerador actual:
            objXmlNode = objXmlEnumerator.Current()
            'Recorremos todos los nodos add
            If objXmlNode.Name = "add" Then
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoNCIVA" Then
                    ' Any state other than Maximized, including Minimized, is stored as "0". A
                    ' form closed while minimized therefore reopens in Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        objXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoNCIVAColor1" Then
                    objXmlNode.Attributes.GetNamedItem("value").Value = CStr(Color1)
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoNCIVAColor2" Then
                    objXmlNode.Attributes.GetNamedItem("value").Value = CStr(Color2)
                End If
            End If
        Loop
        ' Save rewrites the whole document to the same path, including every node this loop left
        ' unchanged.
        objXmlDocument.Save(objFile.FullName)
    End Sub


    ''' <summary>
    ''' Only the direct children of elControl are visited, because there is no recursion. Controls
    ''' nested inside a GroupBox or Panel therefore get neither the styling nor the Esc handler.
    ''' Each font size is the matching TAMANO value plus 0.25 points. Each color comes from a
    ''' CONCOLOR value, split into red, green and blue by the Funcion helpers.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim unControl As System.Windows.Forms.Control
        Dim sentFunciones As New Funcion.Funcion
        Dim TamanoF1 As Single = TAMANO1 + 0.25
        Dim TamanoF2 As Single = TAMANO2 + 0.25
        Dim TamanoF3 As Single = TAMANO3 + 0.25
        Dim TamanoF4 As Single = TAMANO4 + 0.25
        For Each unControl In elControl.Controls
            ' Controls are matched by the exact, case-sensitive name of their runtime class, so a
            ' derived control class with another name gets no styling.
            If unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "RadioButton" _
            Or unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "ComboBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoF1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFunciones.ColorRed(CONCOLOR1), sentFunciones.ColorGreen(CONCOLOR1), sentFunciones.ColorBlue(CONCOLOR1))
            End If
            If unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoF2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFunciones.ColorRed(CONCOLOR2), sentFunciones.ColorGreen(CONCOLOR2), sentFunciones.ColorBlue(CONCOLOR2))
            End If
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoF1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFunciones.ColorRed(CONCOLOR4), sentFunciones.ColorGreen(CONCOLOR4), sentFunciones.ColorBlue(CONCOLOR4))
            End If
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoF3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFunciones.ColorRed(CONCOLOR3), sentFunciones.ColorGreen(CONCOLOR3), sentFunciones.ColorBlue(CONCOLOR3))
            End If
            If unControl.GetType.Name = "TxtMoneda" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoF3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFunciones.ColorRed(CONCOLOR3), sentFunciones.ColorGreen(CONCOLOR3), sentFunciones.ColorBlue(CONCOLOR3))
            End If
            ' This comparison is case-sensitive, so a standard ComboBox does not match here. It
            ' was already styled by the first branch using TamanoF1 and CONCOLOR1.
            If unControl.GetType.Name = "Combobox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoF3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFunciones.ColorRed(CONCOLOR3), sentFunciones.ColorGreen(CONCOLOR3), sentFunciones.ColorBlue(CONCOLOR3))
            End If
            ' Every direct child gets Salir in addition to its own KeyPress handlers below, so Esc
            ' closes the form from any of them. Load calls this once, so each handler is attached
            ' only once.
            AddHandler unControl.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Character code 27 is Escape. Close raises Linea_Closing, which saves the window state and
    ''' colors.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The value "0" means there is nothing to show. descripcion_rango and validacion_rango_informe
    ''' return their text straight into this method, so a "0" from them causes no popup. Any other
    ''' text is shown in the auto-showing, auto-hiding popup.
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
    ''' After clearing, cargarsucursal puts the current branch into both branch boxes, and Fecha2
    ''' gets today's date. A cleared form therefore filters to one branch, with all dates up to
    ''' today and no lower date bound, because Fecha1 stays empty.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.Fecha1.Clear()
        Me.Fecha2.Clear()

        Me.Label7.Text = ""
        Me.Label8.Text = ""
        Me.Label11.Text = ""
        Me.Label10.Text = ""
        cargarsucursal()

        Me.Fecha2.Text = Now.ToShortDateString
        Me.TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' These captions are set in code after AsignarEventos, so they replace whatever text the
    ''' designer set.
    ''' </summary>
    Public Sub texto()
        Me.Label13.Text = "Desde Sucursal"
        Me.Label12.Text = "Hasta Sucursal"
        Me.Label1.Text = "Desde Cliente"
        Me.Label2.Text = "Hasta Cliente"
        Me.Label3.Text = "Desde Fecha"
        Me.Label4.Text = "Hasta Fecha"

        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"

        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Styling and clearing run first, and Configuraciones runs last. If the settings file is
    ''' missing or malformed, the exception is raised after the inputs have already been filled.
    ''' </summary>
    Private Sub RangoNCIVA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
    End Sub


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        ' Validation runs before ArmarCondicion, so a reversed range never reaches condiciones.
        ' ArmarCondicion runs right before infNCIVA, so the fragment matches the current inputs.
        If (Validaciones()) Then
            Call ArmarCondicion()
            Call infNCIVA()
        End If

    End Sub


    ''' <summary>
    ''' Each of the three ranges falls into one of three mutually exclusive cases: both ends, only
    ''' From, or only To. When both ends are empty, nothing is added. Example: TextBox5 = "1" and
    ''' TextBox4 = "3" give "AND S.NUMSUCURSAL &gt;= '1' AND S.NUMSUCURSAL &lt;= '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            ' Single quotes are doubled, so a typed value such as O'B stays inside its SQL string
            ' literal as 'O''B'.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox5.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' AND CLI.NUMCLIENTE <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox1.Text.Trim.Length = 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        ' The date text from FechaCadena goes in without quote doubling, and SQL converts it with
        ' CAST AS DATETIME. The format FechaCadena produces must therefore be one the database
        ' server can parse.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & "AND D.FECHADEVOLUCION >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND D.FECHADEVOLUCION <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND D.FECHADEVOLUCION >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & "AND D.FECHADEVOLUCION <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' A pair is checked only when both of its ends are filled. When both ends are numeric they are
    ''' compared with Val, otherwise as strings. Example: "9" and "10" pass as numbers (9 &gt; 10 is
    ''' False), but as strings "9" &gt; "10" would reject them. The method returns at the first
    ''' failure, so at most one message is shown, and focus moves to the To box of that pair.
    ''' </summary>
    Public Function Validaciones() As Boolean


        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            If IsNumeric(Me.TextBox5.Text) And IsNumeric(Me.TextBox4.Text) Then
                If Val(Me.TextBox5.Text) > Val(Me.TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox4.Focus()
                    Return False
                End If
            Else
                If Me.TextBox5.Text > Me.TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox4.Focus()
                    Return False
                End If
            End If
        End If

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(Me.TextBox1.Text) And IsNumeric(Me.TextBox2.Text) Then
                If Val(Me.TextBox1.Text) > Val(Me.TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox2.Focus()
                    Return False
                End If
            Else
                If Me.TextBox1.Text > Me.TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox2.Focus()
                    Return False
                End If
            End If
        End If


        ' Dates are compared through FechaDate rather than their text, so the order does not
        ' depend on the date format.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If


        Return True
    End Function


    ''' <summary>
    ''' Enter (13) moves focus forward. "*" (42) opens the client lookup, which returns its choice
    ''' through Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas. A key of 0
    ''' means nothing was chosen, and the box is left as it was. Setting tecla to 0 marks the "*" as
    ''' handled, so it is never typed into the box. Enter is not marked handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Int64
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox2.Focus()
        End If
        If tecla = 42 Then
            ' The lookup searches CLIENTES, showing surname and name and returning CODCLIENTE as
            ' the key and NUMCLIENTE as the number. The fields for NUMCEDULA and RUC appear as
            ' extra search columns.
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label7.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Int64
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            ' With Enter, focus moves through TextBox5, TextBox4, TextBox1, TextBox2, Fecha1,
            ' Fecha2 and then cmdMostrar.
            Me.Fecha1.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label8.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Int64
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.Fecha2.Focus()
        End If
        If tecla = 42 Then
            ' In a date box, "*" fills in today's short date instead of opening a lookup.
            Me.Fecha1.Text = Now.ToShortDateString
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim tecla As Int64
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If tecla = 42 Then
            Me.Fecha2.Text = Now.ToShortDateString
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down cycle through the six inputs in a loop. Down from Fecha2 wraps to TextBox5,
        ' and Up from TextBox5 wraps to Fecha2.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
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

    Private Sub cargarsucursal()
        ' Both the number and the description of the current branch (SucCodigo within EmpCodigo)
        ' come from Descripcion_Tabla. They are copied to the To side as well, so the default
        ' range covers exactly that one branch.
        Me.TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Me.Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)

        Me.TextBox4.Text = Me.TextBox5.Text
        Me.Label10.Text = Me.Label11.Text
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Int64
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox4.Focus()
        End If
        If tecla = 42 Then
            ' The branch lookup returns CODSUCURSAL as the key, NUMSUCURSAL as the number and
            ' DESSUCURSAL as the description shown in the label.
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label11.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Int64
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox1.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label10.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' After focus leaves the box, descripcion_rango refreshes the description label from the typed
    ''' number, and validacion_rango_informe rechecks the whole pair. Each result goes to Mensaje,
    ''' which ignores "0". Both boxes of a pair recheck the same pair, so the order in which they
    ''' are edited does not matter.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", CStr(EmpCodigo)))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label8, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", CStr(EmpCodigo)))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The branch boxes read the description from RTRIM(DESSUCURSAL) in SUCURSAL, while the
        ' client boxes build theirs from surname and name in CLIENTES.
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", CStr(EmpCodigo)))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", CStr(EmpCodigo)))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub

End Class
End Namespace
