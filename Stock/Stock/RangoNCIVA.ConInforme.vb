' Drives a filter form for a report: the user picks a branch range, a client range and a date
' range, and the form checks them, turns them into SQL AND clauses and passes them with the chosen
' descriptions to a report loader that fills a viewer. Load styles the child controls and hooks
' Escape on them, resets the fields to the current branch and today, sets captions, then restores
' window state and gradient colours from an XML settings file, which closing writes back. Enter,
' Up and Down move focus around a fixed ring of fields, and an asterisk opens a lookup whose pick
' comes back through MdBuscador module fields. Clicking Mostrar must run Validaciones, then
' ArmarCondicion, then infNCIVA, because the report reads the condiciones field that
' ArmarCondicion fills.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports Stock.MdBuscador
Namespace Stock
Partial Public Class RangoNCIVA
    ''' <summary>
    ''' Source of the report data set; infNCIVA passes it the filter values together with the
    ''' condiciones text.
    ''' </summary>
    Dim SentInformes As New SentInformes.Informes()
    ''' <summary>
    ''' Helper used by cargarsucursal for branch lookups and by every Validated handler for range
    ''' descriptions and checks.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Rebuilt from empty on each ArmarCondicion call; it holds only AND clauses, stays empty when
    ''' no bound is filled, and is read by infNCIVA.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As Funcion.Sistema = New Funcion.Sistema
    Dim ds As DataSet = New DataSet
    Dim DsMover As DataSet = New DataSet
    ''' <summary>
    ''' Colour names captured in ColorChanged; Linea_Closing writes these strings back to the
    ''' settings file, and Configuraciones turns them into colours again through AColor.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Repaints at once so the gradient shows the new colour, and keeps both colour names for
    ''' saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        ' Building the brush fails for an empty client rectangle, as when the window is minimized;
        ' the empty Catch lets painting skip that case, and Finally still disposes any brush that
        ' was made.
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is laid out over the client size, so a resize forces a full repaint and the
    ''' gradient is redrawn across the new area.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the saved window state and gradient colours from ElriVo.xml beside the executing
    ''' assembly. A missing file, or a missing configuration/Usuario element, throws here. Keys are
    ''' matched case-sensitively. A value of "1" maximizes the window, and any other value leaves it
    ''' normal.
    ''' </summary>
    Sub Configuraciones()
        Dim Dir As Assembly = Assembly.GetExecutingAssembly()
        Dim CurrentDir As String = Dir.Location
        Dim path As String
        path = CurrentDir
        path = System.IO.Path.GetDirectoryName(CurrentDir)
        Dim fi As New FileInfo(path & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(fi.FullName)
        Dim nodo As XmlNode
        ' Only add elements are read, so comments and other nodes are passed over; if a key
        ' appears twice, its last entry wins because each match overwrites the previous setting.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoNCIVA" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoNCIVAColor1" Then
                    ' AColor turns the stored name back into a colour; these are the same names
                    ' that ColorChanged captures and Linea_Closing saves.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoNCIVAColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and the captured colour names into the same settings file
    ''' that Configuraciones reads. It only overwrites the value attribute of add entries already
    ''' present, so a key missing from the file is not created.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Dir As Assembly = Assembly.GetExecutingAssembly()
        Dim CurrentDir As String = Dir.Location
        Dim path As String
        path = CurrentDir
        path = System.IO.Path.GetDirectoryName(CurrentDir)
        Dim fi As New FileInfo(path & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(fi.FullName)
        Dim nodo As XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoNCIVA" Then
                    ' Maximized is stored as 1, and both Normal and Minimized as 0, matching how
                    ' Configuraciones reads the value back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoNCIVAColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoNCIVAColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' The file is saved on every close, even when no key matched.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Styles each direct child of elControl by its runtime type name, with font sizes a quarter
    ''' point above the matching Principal sizes and fore colours split into red, green and blue by
    ''' func, and hooks Salir to each child's KeyPress. Controls nested inside a container child are
    ''' not visited by this loop.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim ctrl As Control
        Dim func As New Funcion.Funcion
        Dim TAMANOA1 As Single
        Dim tamano5 As Single
        Dim TAMANOB1 As Single
        Dim TAMANOA3 As Single
        ' Example: a Principal.TAMANO1 of 8 gives 8.25-point text in text boxes, radio buttons,
        ' combo boxes, TxtConta boxes and check boxes.
        TAMANOA1 = Principal.TAMANO1 + 0.25
        tamano5 = Principal.TAMANO2 + 0.25
        TAMANOB1 = Principal.TAMANO3 + 0.25
        TAMANOA3 = Principal.TAMANO4 + 0.25
        For Each ctrl In elControl.Controls
            ' Matching is on the exact type Name string, so a subclass with a different name gets
            ' none of these styles.
            If ctrl.GetType().Name = "TextBox" Or ctrl.GetType().Name = "RadioButton" Or ctrl.GetType().Name = "TxtConta" Or ctrl.GetType().Name = "ComboBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOA1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = System.Drawing.Color.FromArgb(func.ColorRed(Principal.CONCOLOR1), func.ColorGreen(Principal.CONCOLOR1), func.ColorBlue(Principal.CONCOLOR1))
            End If
            If ctrl.GetType().Name = "Label" Or ctrl.GetType().Name = "GroupBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = System.Drawing.Color.FromArgb(func.ColorRed(Principal.CONCOLOR2), func.ColorGreen(Principal.CONCOLOR2), func.ColorBlue(Principal.CONCOLOR2))
            End If
            If ctrl.GetType().Name = "CheckBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOA1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = System.Drawing.Color.FromArgb(func.ColorRed(Principal.CONCOLOR4), func.ColorGreen(Principal.CONCOLOR4), func.ColorBlue(Principal.CONCOLOR4))
            End If
            If ctrl.GetType().Name = "Button" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOB1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = System.Drawing.Color.FromArgb(func.ColorRed(Principal.CONCOLOR3), func.ColorGreen(Principal.CONCOLOR3), func.ColorBlue(Principal.CONCOLOR3))
            End If
            If ctrl.GetType().Name = "TxtMoneda" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOB1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = System.Drawing.Color.FromArgb(func.ColorRed(Principal.CONCOLOR3), func.ColorGreen(Principal.CONCOLOR3), func.ColorBlue(Principal.CONCOLOR3))
            End If
            If ctrl.GetType().Name = "Combobox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANOB1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = System.Drawing.Color.FromArgb(func.ColorRed(Principal.CONCOLOR3), func.ColorGreen(Principal.CONCOLOR3), func.ColorBlue(Principal.CONCOLOR3))
            End If
            ' Every visited child gets Salir whatever its type, so Escape closes the form from any
            ' of them.
            AddHandler ctrl.KeyPress, AddressOf Salir
        Next
    End Sub

    ''' <summary>
    ''' Closes the form when the typed character has code 27, the same value as Keys.Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim miChar As Short = CType(Asc(e.KeyChar), Short)
        If miChar = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows the text in the pop-up with auto show, auto hide and the Gosth effect at speed 25. The
    ''' string "0" is treated as no message, so results from the range helpers that equal "0" show
    ''' nothing.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)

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
    ''' Resets the filters to the default report: no client range, no start date, end date today,
    ''' and both branch bounds set by cargarsucursal to the current branch, with focus on the lower
    ''' client box.
    ''' </summary>
    Sub Limpiar()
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
    ''' Sets captions and tool tips in code; the &amp; before a letter makes it the button's access
    ''' key, so Alt+M and Alt+L press the buttons.
    ''' </summary>
    Sub texto()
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
    ''' Configuraciones runs last, so the saved window state and colours are applied after the
    ''' fields, styles and captions are set.
    ''' </summary>
    Private Sub RangoNCIVA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Nothing is shown if Validaciones fails; ArmarCondicion must run before infNCIVA because the
    ''' report reads condiciones as the last build left it.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infNCIVA()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new viewer and report on each call and stores them in the shared Principal fields,
    ''' replacing any earlier ones. It then loads the data with the company code, the client
    ''' descriptions in Label7 and Label8, both date strings, the branch descriptions in Label11 and
    ''' Label10, and condiciones.
    ''' </summary>
    Sub infNCIVA()
        Principal.Ver = New VerInformes()
        Principal.reporte = New Reportes.infNCIVA()
        Principal.reporte.SetDataSource(Me.SentInformes.infNCIVA(Principal.EmpCodigo, Me.Label7.Text, Me.Label8.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.Label11.Text, Me.Label10.Text, condiciones))
        ' The viewer opens maximized with its group tree hidden; Show is non-modal, so this form
        ' stays usable while the report is open.
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    ''' <summary>
    ''' For each pair of bounds, both filled gives a closed range, one filled gives an open-ended
    ''' clause, and neither adds nothing. Every clause begins with AND, so the text is meant to
    ''' follow an existing condition in the query.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            ' Single quotes are doubled so that a quote typed in a box stays inside the SQL string
            ' literal. Example: branches 001 to 005 give AND S.NUMSUCURSAL >= '001' AND
            ' S.NUMSUCURSAL <= '005' followed by a space.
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
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' Dates go in as the controls' FechaCadena strings and are cast to DATETIME by the
            ' server.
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
    ''' Checks that each filled pair has its lower bound not above its upper bound. It stops at the
    ''' first failing pair with a message and focus on that pair's upper field, and returns True
    ''' when every filled pair passes; a pair with an empty side is not checked.
    ''' </summary>
    Function Validaciones() As Boolean
        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            ' When both sides are numeric they are compared as numbers, otherwise as strings.
            ' Example: 9 to 10 passes because 9 is less than 10, while as strings "9" sorts after
            ' "10" and would be rejected.
            If IsNumeric(Me.TextBox5.Text) = True And IsNumeric(Me.TextBox4.Text) = True Then
                If (Val(Me.TextBox5.Text) > Val(Me.TextBox4.Text)) Then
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
            If IsNumeric(Me.TextBox1.Text) = True And IsNumeric(Me.TextBox2.Text) = True Then
                If (Val(Me.TextBox1.Text) > Val(Me.TextBox2.Text)) Then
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
        ' Dates are compared through FechaDate, and only when both date strings are filled.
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
    ''' Enter moves to the upper client bound. An asterisk opens the client lookup and, if a client
    ''' is chosen, puts its number in the box, its key in Tag and its name in Label7. Setting Asc to
    ''' 0 marks the key as handled, so the asterisk itself is never typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Asc As Long
        Asc = Strings.Asc(e.KeyChar)
        If Asc = 13 Then 'Enter
            Me.TextBox2.Focus()
        End If
        If Asc = 42 Then 'Asterisco
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "", "")
            ' The lookup returns its result through MdBuscador fields; a key that converts to 0
            ' counts as no choice and leaves the box unchanged.
            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox1.Text = MdBuscador.Campo_numero_tablas
                Me.Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Asc = 0
        End If
        If Asc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1, writing the choice to TextBox2 and Label8; Enter moves on to the
    ''' start date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Asc As Long
        Asc = Strings.Asc(e.KeyChar)
        If Asc = 13 Then 'Enter
            Me.Fecha1.Focus()
        End If
        If Asc = 42 Then 'Asterisco
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "", "")
            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                Me.TextBox2.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
                Me.Label8.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Asc = 0
        End If
        If Asc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Asc As Long
        Asc = Strings.Asc(e.KeyChar)
        If Asc = 13 Then 'Enter
            Me.Fecha2.Focus()
        End If
        ' An asterisk fills in today's date as a short date string instead of typing the
        ' character.
        If Asc = 42 Then 'Asterisco 
            Me.Fecha1.Text = Now.ToShortDateString
            Asc = 0
        End If
        If Asc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Asc As Long
        Asc = Strings.Asc(e.KeyChar)
        If Asc = 13 Then 'Enter
            ' Enter moves focus to Mostrar, which ends the Enter chain that starts at the lower
            ' branch box.
            Me.cmdMostrar.Focus()
        End If
        If Asc = 42 Then 'Asterisco 
            Me.Fecha2.Text = Now.ToShortDateString
            Asc = 0
        End If
        If Asc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk a fixed ring: TextBox5, TextBox4, TextBox1, TextBox2, Fecha1, Fecha2, then
    ''' back to TextBox5. Each KeyDown handler moves one step in either direction.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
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

    ''' <summary>
    ''' Looks up the number and description of the user's branch (Principal.SucCodigo) for the
    ''' company in Principal.EmpCodigo and copies them to both bounds, so by default the report
    ''' covers that single branch.
    ''' </summary>
    Private Sub cargarsucursal()
        Me.TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), Principal.EmpCodigo)
        Me.Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), Principal.EmpCodigo)
        Me.TextBox4.Text = Me.TextBox5.Text
        Me.Label10.Text = Me.Label11.Text
    End Sub

    ''' <summary>
    ''' Same lookup pattern against the branch table; the chosen branch fills TextBox5, its Tag and
    ''' Label11.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Asc As Long
        Asc = Strings.Asc(e.KeyChar)
        If Asc = 13 Then 'Enter
            Me.TextBox4.Focus()
        End If
        If Asc = 42 Then 'Asterisco
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                Me.Label11.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Asc = 0
        End If
        If Asc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The choice goes to TextBox4 and Label10; Enter jumps to the lower client bound, carrying the
    ''' chain into the client fields.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Asc As Long
        Asc = Strings.Asc(e.KeyChar)
        If Asc = 13 Then 'Enter
            Me.TextBox1.Focus()
        End If
        If Asc = 42 Then 'Asterisco
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                Me.TextBox4.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox4.Text = MdBuscador.Campo_numero_tablas
                Me.Label10.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Asc = 0
        End If
        If Asc = 0 Then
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
    ''' When focus leaves a bound, descripcion_rango refreshes its label from the table and
    ''' validacion_rango_informe checks the pair. Each result goes through Mensaje, so each call can
    ''' raise its own pop-up.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox1, Me.Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", CStr(Principal.EmpCodigo)))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox2, Me.Label8, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", CStr(Principal.EmpCodigo)))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))
    End Sub

    ''' <summary>
    ''' Branch bounds look up the branch table with the trimmed description, and the pair checked is
    ''' TextBox5 to TextBox4.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox4, Me.Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", CStr(Principal.EmpCodigo)))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox5, Me.TextBox4))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox5, Me.Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", CStr(Principal.EmpCodigo)))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox5, Me.TextBox4))
    End Sub

End Class
End Namespace
