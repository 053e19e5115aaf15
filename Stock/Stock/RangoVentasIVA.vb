' Collects ranges of branch, client and sale date, checks them, turns them into an SQL condition
' fragment and then calls infVentasIVA to show the report. On load the form styles its direct
' child controls and wires Escape to close. It then clears the criteria, preloads the current
' branch and today's date, sets captions, and restores window state and gradient colours from
' ElriVo.xml. The Closing handler writes those settings back to the same file. Enter and the arrow
' keys move focus around the fields in a fixed cycle, and '*' opens a lookup or inserts today's
' date.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing

Namespace stock
Public Class RangoVentasIVA
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Rebuilt from scratch by ArmarCondicion on each Mostrar click and empty when no criterion is
    ''' filled in. Every clause it holds starts with "AND " and ends with a space.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. Color1 and Color2 keep the colour names
    ''' that the Closing handler writes back to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the whole client area, running
    ''' from TopLeftColor to BottomRightColor. Any exception while creating the brush or filling is
    ''' swallowed, and the Finally block disposes the brush whether or not drawing succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linearBrush As Brush
        Try
            linearBrush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearBrush, ClientRectangle)
        Catch
        Finally
            If Not (linearBrush Is Nothing) Then
                linearBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so the whole surface is repainted after every
    ''' size change rather than only the newly exposed strip.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Dim Color1 As String, Color2 As String
    Dim canDecimales As Int32
    ''' <summary>
    ''' Restores window state and gradient colours from ElriVo.xml next to the executable. The file
    ''' must exist and hold configuration/Usuario, or Load throws. Settings are "add" elements with
    ''' key and value attributes. The key names are used as they stand.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As Reflection.Assembly
        Dim patchEXE As String
        Dim dir As String
        ' The settings file is located beside the running assembly, not in the current working
        ' directory.
        asm = Reflection.Assembly.GetExecutingAssembly()
        patchEXE = asm.Location
        dir = patchEXE
        ' dir first holds the full assembly path and is then reduced to its folder, so
        ' "\ElriVo.xml" is appended to a directory.
        dir = System.IO.Path.GetDirectoryName(patchEXE)


        Dim fi As System.IO.FileInfo
        fi = New System.IO.FileInfo(dir & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument
        doc.Load(fi.FullName)

        Dim Nodo As Xml.XmlNode


        ' doc("configuration")("Usuario") takes the first element of each name. Every child is
        ' visited, and only "add" elements are looked at.
        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                ' Each "add" element must carry both key and value attributes. GetNamedItem gives
                ' Nothing for a missing attribute, and reading .Value on it throws.
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubro" Then
                    ' Only the exact text "1" maximizes. Any other value, including "0" or an
                    ' empty string, restores the normal state.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor1" Then
                    ' Color.FromName accepts known colour names. A name it does not recognise
                    ' yields a colour whose ARGB components are all zero.
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes window state and colours back to ElriVo.xml. Only keys already in the file are
    ''' updated. Missing keys are not added.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Reflection.Assembly
        Dim patchEXE As String
        Dim dir As String

        asm = Reflection.Assembly.GetExecutingAssembly()
        patchEXE = asm.Location
        dir = patchEXE
        dir = System.IO.Path.GetDirectoryName(patchEXE)

        Dim fi As System.IO.FileInfo
        fi = New System.IO.FileInfo(dir & "\ElriVo.xml")


        Dim doc As New Xml.XmlDocument
        doc.Load(fi.FullName)

        Dim Nodo As Xml.XmlNode
        ' Walks the same elements as Configuraciones, but here it overwrites values instead of
        ' reading them.
        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubro" Then
                    ' A minimized window is stored as "0", the same as a normal one, so it reopens
                    ' in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If


        Next
        ' Saves the whole document in place, so entries belonging to other forms are written back
        ' unchanged alongside these three.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Only the direct children of elControl are visited, with no recursion, so controls nested
    ''' inside a GroupBox or panel are neither restyled nor given the Escape handler. Types are
    ''' matched by the runtime type's Name string, so a subclass with a different name falls through
    ''' every branch.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim sentFuncion As New Funcion.Funcion
        Dim TAMANO1 As Single
        Dim TAMANO2 As Single
        Dim TAMANO3 As Single
        Dim TAMANO4 As Single
        ' Each size is the shared Principal value plus a quarter point. For example,
        ' Principal.TAMANO1 = 8 gives 8.25-point text in text boxes, radio buttons, combo boxes
        ' and check boxes.
        TAMANO1 = Principal.TAMANO1 + 0.25
        TAMANO2 = Principal.TAMANO2 + 0.25
        TAMANO3 = Principal.TAMANO3 + 0.25
        TAMANO4 = Principal.TAMANO4 + 0.25

        For Each CONTROL As Control In elControl.Controls
            'TEXTBOX'
            If CONTROL.GetType.Name = "TextBox" Or CONTROL.GetType.Name = "RadioButton" Or CONTROL.GetType.Name = "TxtConta" Or CONTROL.GetType.Name = "ComboBox" Then
                CONTROL.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' One stored colour value from Principal.CONCOLOR1 is split into red, green and
                ' blue by sentFuncion and rebuilt with FromArgb, which gives full opacity.
                CONTROL.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If

            If CONTROL.GetType.Name = "Label" Or CONTROL.GetType.Name = "GroupBox" Then
                CONTROL.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, 0)
                CONTROL.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If

            If CONTROL.GetType.Name = "CheckBox" Then
                CONTROL.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, 0)
                CONTROL.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))
            End If

            If CONTROL.GetType.Name = "Button" Then
                CONTROL.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, 0)
                CONTROL.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
            If CONTROL.GetType.Name = "TxtMoneda" Then
                CONTROL.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, 0)
                CONTROL.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
            If CONTROL.GetType.Name = "Combobox" Then
                CONTROL.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, 0)
                CONTROL.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If

            ' Added for every direct child whatever its type. It runs alongside any KeyPress
            ' handler the control already has, such as TextBox1_KeyPress, so Escape closes the
            ' form from any field.
            AddHandler CONTROL.KeyPress, AddressOf Salir

        Next
    End Sub
    ''' <summary>
    ''' Code 27 is Escape. All other keys pass through untouched because e.Handled is not set here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The text "0" means there is nothing to show, so callers can pass a helper's return value
    ''' straight in. Any other text is placed on WinPopup1 along with its display settings.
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
    ''' Clearing comes before cargarsucursal, which refills both branch boxes and labels, and Fecha2
    ''' is then set to today. A reset form therefore covers the current branch with no start date up
    ''' to today.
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
    ''' Fixed Spanish captions and tooltips. The '&amp;' in the button texts makes the following
    ''' letter an Alt shortcut.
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

    ''' <summary>
    ''' Order matters. AsignarEventos styles the controls first, and Limpiar fills the defaults.
    ''' Configuraciones runs last, so the restored window state and colours take effect, and a
    ''' missing ElriVo.xml throws only after the fields are ready.
    ''' </summary>
    Private Sub InformeProductos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()


    End Sub


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub

    ''' <summary>
    ''' ArmarCondicion runs only after Validaciones passes and before infVentasIVA, so condiciones
    ''' always reflects the fields as they are at the moment of the click.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()

            infVentasIVA()

        End If
    End Sub
    ''' <summary>
    ''' Each pair yields a closed range when both ends are filled, a one-sided bound when only one
    ''' is, and nothing when neither is. For example, branch "3" with an empty upper box and no
    ''' other criteria gives "AND S.NUMSUCURSAL &gt;= '3' ". The aliases S, CLI and V must match
    ''' those in the query that consumes condiciones.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If (TextBox5.Text.Trim.Length <> 0) And (TextBox4.Text.Trim.Length <> 0) Then
            ' Values are trimmed, and any single quote is doubled so it stays inside the quoted
            ' SQL literal.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If (TextBox5.Text.Trim.Length <> 0) And (TextBox4.Text.Trim.Length = 0) Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If (TextBox5.Text.Trim.Length = 0) And (TextBox4.Text.Trim.Length <> 0) Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        If (TextBox1.Text.Trim.Length <> 0) And (TextBox2.Text.Trim.Length <> 0) Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND CLI.NUMCLIENTE <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If (TextBox1.Text.Trim.Length <> 0) And (TextBox2.Text.Trim.Length = 0) Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If (TextBox1.Text.Trim.Length = 0) And (TextBox2.Text.Trim.Length <> 0) Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If


        If (Fecha1.FechaCadena <> "") And (Fecha2.FechaCadena <> "") Then
            ' FechaCadena is embedded as text and converted by CAST on the server. Both bounds use
            ' >= and <=, so a sale dated exactly on either limit is included.
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        If (Fecha1.FechaCadena <> "") And (Fecha2.FechaCadena = "") Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        If (Fecha1.FechaCadena = "") And (Fecha2.FechaCadena <> "") Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Returns False, with a popup and focus moved to the offending "to" field, on the first range
    ''' whose start exceeds its end. Only pairs with both ends filled are checked, and equal values
    ''' pass.
    ''' </summary>
    Function Validaciones() As Boolean

        If (TextBox5.Text.Trim.Length <> 0) And (TextBox4.Text.Trim.Length <> 0) Then
            ' Numeric pairs are compared by value, so "9" to "10" passes. If either side is not
            ' numeric, the texts are compared as strings, so "A9" to "A10" fails because "A9"
            ' sorts after "A10".
            If (IsNumeric(TextBox5.Text)) And (IsNumeric(TextBox4.Text)) Then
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

        If (TextBox1.Text.Trim.Length <> 0) And (TextBox2.Text.Trim.Length <> 0) Then
            If (IsNumeric(TextBox1.Text)) And (IsNumeric(TextBox2.Text)) Then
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

        If (Fecha1.FechaCadena <> "") And (Fecha2.FechaCadena <> "") Then
            ' Dates are compared through FechaDate, not as text, and only when both dates are
            ' present. A "to" date equal to the "from" date is accepted.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        ' Reached only when no range check returned early.
        Validaciones = True
    End Function

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Long
        KeyAscii = Asc(e.KeyChar)

Inicio:

        ' Enter (13) moves on to the "to" client box.
        If KeyAscii = 13 Then TextBox2.Focus()

        ' Code 42 is '*'. It opens the client lookup, and afterwards a nonzero Campo_clave_tablas
        ' means a row was picked. The key then goes into Tag, the client number into Text and the
        ' name into Label7.
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            ' Setting KeyAscii to 0 marks the key as handled below, so the '*' is not typed into
            ' the box.
            KeyAscii = 0
        End If


Salir:
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Long
        KeyAscii = Asc(e.KeyChar)

Inicio:

        If KeyAscii = 13 Then Fecha1.Focus()


        If KeyAscii = 42 Then
            ' Same lookup as for TextBox1, filling the upper end of the client range and its label
            ' Label8.
            Call Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


Salir:
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Long
        KeyAscii = Asc(e.KeyChar)

Inicio:

        If KeyAscii = 13 Then Fecha2.Focus()

        ' '*' fills in today's date in the current culture's short format, and the asterisk itself
        ' is suppressed.
        If KeyAscii = 42 Then
            Fecha1.Text = Now.ToShortDateString
            KeyAscii = 0
        End If

Salir:
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Long
        KeyAscii = Asc(e.KeyChar)

Inicio:

        ' Enter on the last date jumps to the Mostrar button, so a second Enter runs the report.
        If KeyAscii = 13 Then cmdMostrar.Focus()

        If KeyAscii = 42 Then
            Fecha2.Text = Now.ToShortDateString
            KeyAscii = 0
        End If

Salir:
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Key codes 38 and 40 are Up and Down. Across all the KeyDown handlers, Down cycles TextBox5,
    ''' TextBox4, TextBox1, TextBox2, Fecha1, Fecha2 and back to TextBox5, and Up runs the same
    ''' cycle in reverse.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case 38     'cursor hacia arriba
                TextBox4.Focus()
            Case 40     ' cursor hacia abajo
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38     'cursor hacia arriba
                TextBox1.Focus()
            Case 40     ' cursor hacia abajo
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case 38     'cursor hacia arriba
                TextBox2.Focus()
            Case 40     ' cursor hacia abajo
                Fecha2.Focus()
        End Select

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case 38     'cursor hacia arriba
                Fecha1.Focus()
            Case 40     ' cursor hacia abajo
                TextBox5.Focus()
        End Select


    End Sub
    ''' <summary>
    ''' Looks up the number and description of the logged-in branch, Principal.SucCodigo, within
    ''' company Principal.EmpCodigo. It copies both into the "to" side, so the default range covers
    ''' that single branch.
    ''' </summary>
    Private Sub cargarsucursal()
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        TextBox4.Text = TextBox5.Text
        Label10.Text = Label11.Text
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Long
        KeyAscii = Asc(e.KeyChar)

Inicio:

        If KeyAscii = 13 Then TextBox4.Focus()

        If KeyAscii = 42 Then
            ' Branch lookup. On a pick, Tag gets the key, Text the branch number and Label11 the
            ' description. Nothing changes when Campo_clave_tablas comes back as 0.
            Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


Salir:
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Long
        KeyAscii = Asc(e.KeyChar)

Inicio:

        If KeyAscii = 13 Then TextBox1.Focus()

        If KeyAscii = 42 Then
            ' Same branch lookup for the upper end, filling TextBox4 and Label10.
            Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


Salir:
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38     'cursor hacia arriba
                Fecha2.Focus()
            Case 40     ' cursor hacia abajo
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38     'cursor hacia arriba
                TextBox5.Focus()
            Case 40     ' cursor hacia abajo
                TextBox1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' After focus leaves the box, descripcion_rango fills the label from the client table, and
    ''' then the whole pair is checked. Both results go through Mensaje, so a return of "0" shows
    ''' nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label8, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Branch boxes are described with RTRIM(DESSUCURSAL) from SUCURSAL, and the check always
        ' covers the pair TextBox5 to TextBox4, whichever end was just left.
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub
End Class
End Namespace
