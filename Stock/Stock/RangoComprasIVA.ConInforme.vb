' Collects a purchase IVA report's filters (branch range, provider range and date range) and shows
' the report in a Crystal Reports viewer. When Mostrar is clicked, Validaciones checks each pair,
' ArmarCondicion turns the filled fields into a SQL filter string held in condiciones, and
' infComprasIVA passes that string to the report data source. Enter, the arrow keys and '*' move
' between fields or open lookups, and Escape closes the form. The background is a vertical
' gradient between two picked colours. Those colours and the maximized state are loaded from
' ElriVo.xml at load time and saved back to it on close.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class RangoComprasIVA
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Filter text written by ArmarCondicion and read by infComprasIVA. ArmarCondicion empties it
    ''' before each build, so filters from an earlier click never carry over.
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
    ''' Colour names set in ColorChanged and written to ElriVo.xml by Linea_Closing. They stay unset
    ''' until one of the two colour pickers raises ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Private canDecimales As Integer
    ''' <summary>
    ''' Refresh makes OnPaintBackground redraw the gradient with the new pair at once. The colour is
    ''' stored by Color.Name because Configuraciones rebuilds it with Color.FromName, so the saved
    ''' text has to be a name that FromName accepts.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a top-to-bottom blend from TopLeftColor to BottomRightColor
    ''' instead of the plain back colour. The empty Catch lets painting be skipped when the brush
    ''' cannot be built, for example when LinearGradientBrush rejects a zero-height client rectangle
    ''' while the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oBrush As Brush
        Try
            oBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
         Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is only assigned if its constructor succeeds, so this check keeps Dispose
            ' off a brush that was never created.
            If Not (oBrush Is Nothing) Then
                oBrush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' A gradient depends on the rectangle's size. Without a full Refresh, only newly exposed
    ''' strips would repaint and the old gradient would remain visible in bands.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the window state and gradient colours from ElriVo.xml next to the running assembly.
    ''' The file must exist and contain configuration/Usuario, or Load or the loop throws. Only
    ''' "add" elements with key and value attributes are read.
    ''' </summary>
    Sub Configuraciones()
        ' The path is built from the running assembly's folder rather than the working directory,
        ' so the file is found whichever directory the program was started from.
        Dim file1 As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim filePath As String = file1.Location
        Dim thePath As String = filePath
        thePath = System.IO.Path.GetDirectoryName(filePath)
        Dim objFile As New System.IO.FileInfo(thePath & "\ElriVo.xml")
        Dim xmld As New Xml.XmlDocument
        xmld.Load(objFile.FullName)
        For Each xmlnode As Xml.XmlNode In xmld("configuration")("Usuario")
            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = "RangoComprasIVA" Then
                    ' Any value other than "1" gives a normal window.
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "RangoComprasIVAColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "RangoComprasIVAColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and colours back into ElriVo.xml and saves the whole file. Only
    ''' keys already in the file are updated; missing keys are not added.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim file1 As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim filePath As String = file1.Location
        Dim thePath As String = filePath
        thePath = System.IO.Path.GetDirectoryName(filePath)
        Dim objFile As New System.IO.FileInfo(thePath & "\ElriVo.xml")
        Dim xmld As New Xml.XmlDocument
        ' Loading the file fresh here means edits made to it while the form was open are kept for
        ' all keys except the three this method rewrites.
        xmld.Load(objFile.FullName)
        For Each xmlnode As Xml.XmlNode In xmld("configuration")("Usuario")
            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = "RangoComprasIVA" Then
                    ' A minimized form counts as not maximized, so it is saved as "0" and reopens
                    ' in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "RangoComprasIVAColor1" Then
                    xmlnode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "RangoComprasIVAColor2" Then
                    xmlnode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save writes back the whole document, so every other key under configuration is saved
        ' exactly as it was loaded.
        xmld.Save(objFile.FullName)
    End Sub

    ''' <summary>
    ''' Sets the font and text colour of each child control by its exact runtime type name and wires
    ''' Escape handling to it. Only direct children of elControl are visited, so controls inside a
    ''' GroupBox or panel are neither styled nor given the Salir handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim uncontrol As System.Windows.Forms.Control
        Dim sentFuncion As New Funcion.Funcion
        Dim tam1 As Single
        Dim tam2 As Single
        Dim tam3 As Single
        Dim tam4 As Single
        ' Each size is the configured value plus a quarter point. For example, a TAMANO1 of 8
        ' gives text boxes, radio buttons, check boxes and combo boxes an 8.25 point font.
        tam1 = CDbl(TAMANO1) + 0.25
        tam2 = CDbl(TAMANO2) + 0.25
        tam3 = CDbl(TAMANO3) + 0.25
        tam4 = CDbl(TAMANO4) + 0.25
        For Each uncontrol In elControl.Controls
            ' The comparisons use the type's Name string, so a derived control class with another
            ' name gets none of these styles.
            If uncontrol.GetType.Name = "TextBox" Or uncontrol.GetType.Name = "RadioButton" Or uncontrol.GetType.Name = "TxtConta" Or uncontrol.GetType.Name = "ComboBox" Then
                uncontrol.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                uncontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If uncontrol.GetType.Name = "Label" Or uncontrol.GetType.Name = "GroupBox" Then
                uncontrol.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, 0)
                uncontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If uncontrol.GetType.Name = "CheckBox" Then
                uncontrol.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                uncontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If uncontrol.GetType.Name = "Button" Then
                uncontrol.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                uncontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            If uncontrol.GetType.Name = "TxtMoneda" Then
                uncontrol.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                uncontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            If uncontrol.GetType.Name = "Combobox" Then
                uncontrol.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                uncontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            ' This runs for every child, labels included, so Escape closes the form from whichever
            ' control has focus.
            AddHandler uncontrol.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Character 27 is Escape. Any other key passes through untouched, because e.Handled is never
    ''' set here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The text "0" suppresses the popup. This lets the Validated handlers pass a helper's result
    ''' straight through, where "0" means there is nothing to show. The popup hides itself and fades
    ''' out at speed 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If Not mensaje_desplegar = "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Clears every filter and description. cargarsucursal then refills both branch fields with the
    ''' current branch, and the Hasta date is set to today after Fecha2.Clear so the default is
    ''' overwritten last. Focus returns to the first provider field.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.Fecha1.Clear()
        Me.Fecha2.Clear()
        Label7.Text = ""
        Label8.Text = ""
        Label11.Text = ""
        Label10.Text = ""
        cargarsucursal()
        Me.Fecha2.Text = Now.ToShortDateString
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips at run time, so these texts replace whatever the
    ''' designer holds.
    ''' </summary>
    Sub texto()
        Label13.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label1.Text = "Desde Proveedor"
        Label2.Text = "Hasta Proveedor"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")


    End Sub

    ''' <summary>
    ''' Order matters here. Limpiar resets the filters and texto then sets the captions. Configuraciones
    ''' runs last so the saved colours and window state replace the designer defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' AsignarEventos runs before Limpiar, so fonts and colours are already applied when
        ' Limpiar sets focus and fills the fields.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The order is required. infComprasIVA reads condiciones, so ArmarCondicion must run first,
    ''' and a failed Validaciones stops both and leaves the last report window unchanged.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infComprasIVA()
        End If

    End Sub
    ''' <summary>
    ''' Each call opens a new maximized viewer, so several reports can be open side by side. The
    ''' group tree is hidden to give the report the whole window.
    ''' </summary>
    Sub infComprasIVA()
        Ver = New VerInformes
        reporte = New Reportes.infComprasIVA
        ' Besides the filter string, the report receives the company code, both provider names,
        ' both date strings and both branch descriptions. It gets the label texts rather than the
        ' typed numbers, so empty labels pass as empty strings.
        reporte.SetDataSource(SentInformes.infComprasIVA(EmpCodigo, Label7.Text, Label8.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label11.Text, Label10.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Each present bound adds a fragment that starts with "AND " and ends with a space, so the
    ''' fragments can be joined in any combination. If every field is empty, condiciones stays empty
    ''' and no filter is added. Quotes in the typed text are doubled so they stay inside the SQL
    ''' literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        'RANGO SUCURSAL
        If Not TextBox5.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If Not TextBox5.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        'RANGO PROVEEDOR
        If Not TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND PRO.NUMPROVEEDOR >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' AND PRO.NUMPROVEEDOR <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If Not TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND PRO.NUMPROVEEDOR >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND PRO.NUMPROVEEDOR <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        'RANGO fecha
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Not Fecha1.FechaCadena = "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "


        End If
        If Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "


        End If
    End Sub

    ''' <summary>
    ''' Rejects a range only when both ends are filled and Desde is greater than Hasta. It shows the
    ''' message and moves focus to the Hasta field. A single filled end is always accepted.
    ''' </summary>
    Function Validaciones() As Boolean
        If Not TextBox5.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            ' When both ends are numeric, Val compares them as numbers, so "9" to "10" passes.
            ' Otherwise the plain text comparison below is used.
            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox5.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                ' Here the strings are compared character by character. For example, "B1" against
                ' "A9" fails because "B" sorts after "A", whatever the digits are.
                If TextBox5.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If
        If Not TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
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
        ' Dates are compared as FechaDate values, not strings, and only when both are filled.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Enter (13) moves focus to the next field and '*' (42) opens the provider lookup. Enter is
    ''' not marked as handled, while '*' is set to 0 so it is swallowed and never typed into the
    ''' box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            '(tabla,campo_nombre,campo_clave,campo_orden)
            Buscar_Tabla("PROVEEDOR", "NOMBRE", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "RUC", "", "", "", "", "", "", "")
            ' Buscar_Tabla leaves its result in Campo_clave_tablas and the related fields. A key
            ' of 0 means nothing was picked, and the box keeps its current contents.
            If Campo_clave_tablas <> 0 Then
                ' The key goes in Tag, while Text shows the visible number and the label shows the
                ' name.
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

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            '(tabla,campo_nombre,campo_clave,campo_orden)
            Buscar_Tabla("PROVEEDOR", "NOMBRE", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "RUC", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' In the date fields, '*' fills in today's date instead of opening a lookup.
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
    ''' Up and Down step through the fields in a ring: TextBox5, TextBox4, TextBox1, TextBox2,
    ''' Fecha1, Fecha2, then back to TextBox5. The Enter path follows the same order but ends on
    ''' cmdMostrar.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Looks up the number and description of the current branch, SucCodigo, in the current
    ''' company. Copying them into the Hasta side makes the default range that single branch.
    ''' </summary>
    Private Sub cargarsucursal()
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox4.Text = TextBox5.Text
        Label10.Text = Label11.Text
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        ' The branch lookup has no extra search column, unlike the provider lookup, which also
        ' offers RUC.
        If KeyAscii = 42 Then
            '(tabla,campo_nombre,campo_clave,campo_orden)
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            '(tabla,campo_nombre,campo_clave,campo_orden)
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    'PROVEEDOR
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' After focus leaves, descripcion_rango refreshes the matching label from the typed
        ' number. validacion_rango_informe then rechecks the pair with Desde first. Each result
        ' goes through Mensaje, so "0" shows nothing.
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label7, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label8, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    'SUCURSAL
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        ' The pair is always passed as TextBox5 (Desde) and then TextBox4 (Hasta), whichever box
        ' was just left.
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub
End Class
End Namespace
