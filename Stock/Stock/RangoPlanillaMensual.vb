' A Windows Forms filter screen that collects a branch range (TextBox1/TextBox2) and a date range
' (Fecha1/Fecha2) and turns them into two SQL condition fragments for a report. On load it
' restyles the child controls, clears the inputs, sets captions, and then restores window state
' and gradient colors from ElriVo.xml beside the assembly; on closing it writes those values back
' to the same file. Enter and the arrow keys move focus around a fixed cycle of the four inputs,
' '*' opens a lookup dialog or shows a date control's message, and Esc closes the form. Show first
' validates the ranges, then rebuilds the fragments, then runs the report, and every user message
' goes through one popup control.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Reflection
Namespace stock
Partial Public Class RangoPlanillaMensual
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Filled by ArmarCondicion; each piece starts with "AND ", so the result only works when
    ''' appended after an existing WHERE clause. Ingreso filters on CI.FECINGRESO and Venta on
    ''' V.FECHAVENTA, and both filter branches on S.NUMSUCURSAL.
    ''' </summary>
    Dim condicionesIngreso As String
    Dim condicionesVenta As String
    ''' <summary>
    ''' Color names are assigned only in ColorChanged, and _Closing writes them into the XML entries
    ''' keyed by the form name plus "Color1" and "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Refreshes so OnPaintBackground redraws with the new gradient, and keeps the color names so
    ''' _Closing can persist them and Color.FromName in Configuraciones can restore them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor across the client area
    ''' instead of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            ' A zero-width or zero-height client rectangle, as when the form is minimized, makes
            ' the LinearGradientBrush constructor throw; the empty Catch then skips painting, and
            ' Finally still disposes any brush that was created.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to the client rectangle, so a resize must trigger a full repaint or
    ''' stale bands would remain.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. The file must contain configuration/Usuario;
    ''' if either element is missing, Item returns Nothing and the loop fails. Keys are the form
    ''' name, and the form name plus "Color1" or "Color2".
    ''' </summary>
    Public Sub Configuraciones()
        Dim ass As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim [assPath] As String = ass.Location
        Dim xmlPath As String = [assPath]
        xmlPath = Path.GetDirectoryName([assPath])
        Dim fileXml As FileInfo = New FileInfo(xmlPath & "\ElriVo.xml")
        'Crea xmlDoc e inizialo con el archivo XML.
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fileXml.FullName)
        Dim n As XmlNode
        ' Each "add" element is checked against three keys. For a form named RangoPlanillaMensual
        ' these are "RangoPlanillaMensual", "RangoPlanillaMensualColor1" and
        ' "RangoPlanillaMensualColor2". An "add" element without key or value attributes makes
        ' GetNamedItem return Nothing and the access throws.
        For Each n In xmlDoc.Item("configuration").Item("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact value "1" maximizes; any other value, including an empty one,
                    ' gives a normal window.
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same file and keys, but writes instead of reads. It only
    ''' updates entries that already exist, so a key missing from the file is never created and that
    ''' setting is lost.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ass As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim [assPath] As String = ass.Location
        Dim xmlPath As String = [assPath]
        xmlPath = Path.GetDirectoryName([assPath])
        Dim fileXml As FileInfo = New FileInfo(xmlPath & "\ElriVo.xml")
        'Crea xmlDoc e inizialo con el archivo XML.
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fileXml.FullName)
        Dim n As XmlNode
        For Each n In xmlDoc.Item("configuration").Item("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than maximized, including minimized, is stored as "0", so
                    ' the next load opens a normal window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document back over ElriVo.xml; a failure to load or save here surfaces
        ' as an exception during closing.
        xmlDoc.Save(fileXml.FullName)
    End Sub
    ''' <summary>
    ''' Attaches the Esc handler to the given control and to its direct children only, with no
    ''' recursion, so controls nested inside a GroupBox get neither the handler nor the styling.
    ''' Each size is the matching TAMANO constant plus 0.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funciones As New Funcion.Funcion
        Dim ControlPrincipal As Control
        Dim primerTamano As Single = TAMANO1 + 0.25
        Dim segundoTamano As Single = TAMANO2 + 0.25
        Dim terceroTamano As Single = TAMANO3 + 0.25
        Dim cuartoTamano As Single = TAMANO4 + 0.25
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each ControlPrincipal In elControl.Controls
            AddHandler ControlPrincipal.KeyPress, AddressOf Salir
            ' Styling is chosen by an exact, case-sensitive match on the runtime type's short
            ' name, so a subclass with a different name keeps its designer font and color.
            If ControlPrincipal.GetType.Name = "TextBox" Or ControlPrincipal.GetType.Name = "RadioButton" Or ControlPrincipal.GetType.Name = "TxtConta" Or ControlPrincipal.GetType.Name = "ComboBox" Then
                ControlPrincipal.Font = New Font("Microsoft Sans Serif", primerTamano, FontStyle.Regular, GraphicsUnit.Point, 0)
                ControlPrincipal.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR1), funciones.ColorGreen(CONCOLOR1), funciones.ColorBlue(CONCOLOR1))
            End If
            If ControlPrincipal.GetType.Name = "Label" Or ControlPrincipal.GetType.Name = "GroupBox" Then
                ControlPrincipal.Font = New Font("Microsoft Sans Serif", segundoTamano, FontStyle.Regular, GraphicsUnit.Point, 0)
                ControlPrincipal.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR2), funciones.ColorGreen(CONCOLOR2), funciones.ColorBlue(CONCOLOR2))
            End If
            If ControlPrincipal.GetType.Name = "CheckBox" Then
                ControlPrincipal.Font = New Font("Microsoft Sans Serif", primerTamano, FontStyle.Regular, GraphicsUnit.Point, 0)
                ControlPrincipal.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR4), funciones.ColorGreen(CONCOLOR4), funciones.ColorBlue(CONCOLOR4))
            End If
            If ControlPrincipal.GetType.Name = "Button" Then
                ControlPrincipal.Font = New Font("Microsoft Sans Serif", terceroTamano, FontStyle.Regular, GraphicsUnit.Point, 0)
                ControlPrincipal.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR3), funciones.ColorGreen(CONCOLOR3), funciones.ColorBlue(CONCOLOR3))
            End If
            If ControlPrincipal.GetType.Name = "TxtMoneda" Then
                ControlPrincipal.Font = New Font("Microsoft Sans Serif", terceroTamano, FontStyle.Regular, GraphicsUnit.Point, 0)
                ControlPrincipal.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR3), funciones.ColorGreen(CONCOLOR3), funciones.ColorBlue(CONCOLOR3))
            End If
            ' The match here is "Combobox" with a lowercase b, a different name from the
            ' "ComboBox" handled in the first branch.
            If ControlPrincipal.GetType.Name = "Combobox" Then
                ControlPrincipal.Font = New Font("Microsoft Sans Serif", terceroTamano, FontStyle.Regular, GraphicsUnit.Point, 0)
                ControlPrincipal.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR3), funciones.ColorGreen(CONCOLOR3), funciones.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' KeyPress character code 27 is Escape. Every control wired in AsignarEventos closes the form
    ''' through this handler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The string "0" means nothing to report, so the results of descripcion_rango and the date
    ''' controls' Mensaje can be passed in without a check. Any other text is shown in a popup that
    ''' appears and hides on its own.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then Exit Sub
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    ''' <summary>
    ''' Both dates are reset and then set to today's short date string, so after clearing, the date
    ''' range is today to today rather than empty. Focus returns to the first input.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label18.Text = ""
        Label30.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        TextBox1.Focus()
    End Sub
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Configuraciones runs last so the saved window state and colors apply after the controls have
    ''' been restyled and reset.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Hands the table and column names to BuscarCodigo through shared variables and returns the
    ''' chosen key in Campo_clave_tablas. The key is reset to 0 first, so a cancelled dialog leaves
    ''' 0.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim formulario_buscar As New BuscarCodigo
        Dim instanciaBusquedaFAcore As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        formulario_buscar.Text = nombre_tabla
        formulario_buscar.ShowDialog()
        If formulario_buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado_busqueda As parametros
            resultado_busqueda = formulario_buscar.ResultadoBusqueda
            Campo_clave_tablas = resultado_busqueda.CodBuscar
        End If
        formulario_buscar.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves focus to TextBox2. Character code 42, '*', runs the branch lookup and is marked
    ''' handled so the asterisk is not typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Any existing binding must be removed first, because adding a second binding to the
            ' same "Text" property throws.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ' The text box is bound to the NUMCODIGO column of the returned "Table"; with a
            ' cancelled lookup the key passed here is 0.
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' A description of "0" is shown as blank, the same convention Mensaje uses for no
            ' result.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        ' A null character is swallowed so it never reaches the text box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same flow as TextBox1_KeyPress for the "hasta" branch, with Enter moving on to Fecha1 and
    ''' the description going to Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' On a date field, '*' only shows the control's own Mensaje; the asterisk is not marked
    ''' handled here.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Key codes 38 and 40 are Up and Down. The four KeyDown handlers form a cycle TextBox1,
    ''' TextBox2, Fecha1, Fecha2, so Up from TextBox1 wraps to Fecha2 and Down from Fecha2 wraps to
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case 38
                Fecha2.Focus()
            Case 40
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox1.Focus()
            Case 40
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()
            Case 40
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case 38
                Fecha1.Focus()
            Case 40
                TextBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs after focus leaves the box; descripcion_rango is given the box, its label and the
    ''' branch columns, and any text it returns other than "0" is shown as a popup.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Validaciones must pass before the condition fragments are rebuilt, so a rejected range never
    ''' reaches the report.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infComisionVendedor()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Both fragments are rebuilt from scratch on each call. With TextBox1 "001" and TextBox2
    ''' empty, each becomes "AND S.NUMSUCURSAL &gt;= '001' ". With both boxes empty and both dates
    ''' empty, both stay "". Single quotes in branch text are doubled before being embedded.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesIngreso = ""
        condicionesVenta = ""
        'SUCURSAL
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesIngreso = condicionesIngreso & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            condicionesVenta = condicionesVenta & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicionesIngreso = condicionesIngreso & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            condicionesVenta = condicionesVenta & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesIngreso = condicionesIngreso & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            condicionesVenta = condicionesVenta & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        'FECHA
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' BETWEEN includes both ends, so a range from one date to the same date keeps only
            ' rows whose datetime matches it exactly.
            condicionesIngreso = condicionesIngreso & "AND CI.FECINGRESO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesVenta = condicionesVenta & "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        ' One-sided date bounds mirror the one-sided branch bounds: only the filled end is
        ' applied.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesIngreso = condicionesIngreso & "AND CI.FECINGRESO >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            condicionesVenta = condicionesVenta & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesIngreso = condicionesIngreso & "AND CI.FECINGRESO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesVenta = condicionesVenta & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Returns False at the first check that fails, after showing the message and focusing the
    ''' "hasta" field. Branches are compared as raw, untrimmed strings, not as numbers.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Whether a date check runs is decided by FechaCadena, but the comparison itself uses
            ' CDate on each control's Text, which throws if that text does not parse as a date.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
End Class
End Namespace
