' Collects filter criteria for a sub-agent commission range report and turns them into SQL
' fragments. It passes them to informe.infRangoComisionSubAgente_Control, whose DataSet either
' feeds a Crystal report shown in a VerInformes window or is written to an Excel sheet. _Load runs
' Texto, Limpiar, AsignarEventos and Configuraciones in that order, so captions and defaults are
' set before the saved window state and gradient colors from ElriVo.xml are applied, and _Closing
' writes them back to the same file. cmdMostrar_Click validates the ranges, then ArmarCondicion
' fills the three condition fields that the report and export methods read. Enter and the arrow
' keys move focus along fixed chains of fields, and '*' opens lookups or shows date messages.
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Namespace Stock
Partial Public Class RangoComisionSubAgente_control
    ''' <summary>
    ''' WHERE fragments built by ArmarCondicion. condicion holds the detail-state, operation and
    ''' sequence filters; condicioncompra holds the branch, provider, purchase-date and
    ''' recording-date filters; condicioncobro holds the collection-date filter. Each fragment
    ''' starts with AND so it can be appended to an existing WHERE clause.
    ''' </summary>
    Dim condicion As String
    Dim condicioncompra As String
    Dim condicioncobro As String
    ''' <summary>
    ''' Color names captured by ColorChanged and written back to ElriVo.xml by _Closing. They only
    ''' hold a value after a ColorChanged event has run.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim tipo As Long
    Dim candecimales As Integer
    ''' <summary>
    ''' Holds the DataSet last fetched by InformeExcel before it is handed to CreaObjetoExcel.
    ''' </summary>
    Dim ds As New DataSet


    ''' <summary>
    ''' Repaints so OnPaintBackground redraws the gradient with the new colors, then keeps the color
    ''' names as text for _Closing to persist.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor at the top-left corner to
    ''' BottomRightColor at the bottom-right. Any exception while building or filling the brush is
    ''' swallowed, so a failed paint leaves the background as is. The Finally block disposes the
    ''' brush only if it was created, which is why it is checked for Nothing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so the whole form is repainted on every resize
    ''' rather than only the newly exposed area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. doc.Load throws if the file is
    ''' missing or malformed, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim objAssembly As [Assembly] = [Assembly].GetExecutingAssembly
        Dim ruta As String = objAssembly.Location
        Dim archivo = ruta
        ' The settings file is looked up beside the executing assembly, not in the working
        ' directory.
        archivo = Path.GetDirectoryName(ruta)
        Dim file As New FileInfo(archivo + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(file.FullName)
        Dim xNodo As XmlNode
        ' Walks the children of configuration/Usuario and acts only on add elements. A key equal
        ' to the form's Name selects the window state ("1" maximized, anything else normal). Name
        ' plus Color1 or Color2 selects a gradient color converted by AColor. An add node lacking
        ' a key or value attribute makes GetNamedItem return Nothing, and reading its Value then
        ' throws.
        For Each xNodo In doc("configuration")("Usuario")
            'ESTO ES PARA ABRIR LA VENTANA EN NORMAL O MAXIMIZADO..
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: reloads ElriVo.xml, overwrites the value of the add entries keyed
    ''' by the form's Name, Name plus Color1 and Name plus Color2, and saves the file. Only entries
    ''' that already exist are updated; no new add element is created, so a form without entries in
    ''' the file persists nothing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim objAssembly As [Assembly] = [Assembly].GetExecutingAssembly
        Dim ruta As String = objAssembly.Location
        Dim archivo = ruta
        archivo = Path.GetDirectoryName(ruta)
        Dim file As New FileInfo(archivo + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(file.FullName)
        Dim xNodo As XmlNode
        For Each xNodo In doc("configuration")("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for maximized and "0" for any other state, matching how
                    ' Configuraciones reads it back; a form closed while minimized therefore
                    ' reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file with every entry, changed or not.
        doc.Save(file.FullName)
    End Sub


    ''' <summary>
    ''' Attached to the form's KeyPress by Texto. Character code 27 is Escape, which closes the form
    ''' and so also runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 27 Then Close()
    End Sub

    ''' <summary>
    ''' Resets every filter to its default: empty ranges and labels, Fecha1 at the first day of the
    ''' current month, Fecha2 and Fecha4 at today, and Fecha3 cleared. RadioButton5 and RadioButton8
    ''' are selected, and neither adds anything to condicion in ArmarCondicion. Campo_clave_tablas
    ''' goes back to 0, the value the lookup handlers treat as no selection.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Label10.Text = ""
        Label31.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""

        RadioButton1.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = True
        RadioButton6.Checked = False
        RadioButton7.Checked = False
        RadioButton8.Checked = True

        ' Builds day 01 of the current month. Str returns the month with a leading space, LTrim
        ' strips it, and months below 10 get a leading zero, so month 3 gives "01/03/" followed by
        ' the year.
        Fecha1.Text = "01/" + IIf(Now.Month < 10, "0" & LTrim(Str(Now.Month)), LTrim(Str(Now.Month))) + "/" + LTrim(Str(Now.Year))
        Fecha2.Text = Now.ToShortDateString
        Fecha3.ResetText()
        Fecha4.ResetText()
        Fecha4.Text = Now.ToShortDateString
        Campo_clave_tablas = 0
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions, tooltips and the decimal count of both amount fields, and attaches Salir. It
    ''' runs only from _Load, so the Escape handler is attached once.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label5.Text = "Importe Millón"
        Label6.Text = "Importe Plus"
        Label7.Text = "Descripción Importe"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last so the saved window state and colors override the designer values
    ''' after captions and defaults have been set.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Validaciones stops here on the first inverted range and leaves focus on the field at fault.
    ''' Otherwise the condition fields are rebuilt from the current inputs before the report reads
    ''' them.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoComisionSubAgente()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Characters absent from StringCadena are swallowed by setting e.Handled. Enter (13) passes
    ''' the same check, so it moves focus to TextBox5 only when it is also in StringCadena.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ingreso)) = 0 Then
            ingreso = 0
        Else
            If ingreso = 13 Then TextBox5.Focus()
        End If
        If ingreso = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Filters keys like TextBox3. A '*' (42) opens the branch lookup, but only when '*' is in
    ''' StringCadena, because a rejected character has already been turned into 0. A choice other
    ''' than "0" puts the key in Tag, the branch number in the box and its name in Label18, and the
    ''' '*' itself is never typed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ingreso)) = 0 Then
            ingreso = 0
        Else
            If ingreso = 13 Then TextBox10.Focus()
        End If
        If ingreso = 42 Then
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ingreso = 0
        End If
        If ingreso = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Works like TextBox9_KeyPress for the upper bound, filling TextBox10 and Label20, with Enter
    ''' moving on to Fecha1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ingreso)) = 0 Then
            ingreso = 0
        Else
            If ingreso = 13 Then Fecha1.Focus()
            If ingreso = 42 Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                ingreso = 0
            End If
        End If
        If ingreso = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2, and '*' shows whatever message the date control reports about its
    ''' current content.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then Fecha2.Focus()
        If ingreso = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then TxtMoneda1.Focus()
        If ingreso = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then TxtMoneda2.Focus()
    End Sub

    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Up and Down move through the loop TextBox9, TextBox10, Fecha1, Fecha2, TxtMoneda1,
    ''' TxtMoneda2, TextBox3 and back to TextBox9. Marking the key handled keeps the control from
    ''' also processing the arrow.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Once the branch number is accepted, descripcion_rango looks it up in SUCURSAL for company
    ''' EmpCodigo and fills Label18. Its returned text is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Returns False on the first inverted range, checked in the order branch, provider, date,
    ''' after showing a message and focusing the upper-bound field. A range with either bound empty
    ''' is not checked. Branch and provider numbers are compared as strings, so they order character
    ''' by character rather than by numeric value, while dates compare as DateTime values.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        ' Both FechaCadena values must be non-empty before the FechaDate values are compared.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds all three fragments from scratch on each call, so clearing a field removes its
    ''' filter. Each range follows the same three cases: both bounds give &gt;= and &lt;=, only the
    ''' lower gives &gt;=, only the upper gives &lt;=, and two empty bounds add nothing. Single
    ''' quotes in typed numbers are doubled so the value stays inside its SQL literal. For example,
    ''' TextBox9 "001" with TextBox10 empty yields "AND S.NUMSUCURSAL &gt;= '001'".
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicioncompra = ""
        condicioncobro = ""
        'Sucursal
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then condicioncompra &= "AND S.NUMSUCURSAL >= '" & Replace(TextBox9.Text, "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(TextBox10.Text, "'", "''") & "' "
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then condicioncompra &= "AND S.NUMSUCURSAL >= '" & Replace(TextBox9.Text, "'", "''") & "'"
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then condicioncompra &= "AND S.NUMSUCURSAL <= '" & Replace(TextBox10.Text, "'", "''") & "' "

        'Proveedor
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then condicioncompra &= "AND P.NUMPROVEEDOR >= '" & Replace(TextBox5.Text, "'", "''") & "' AND P.NUMPROVEEDOR <= '" & Replace(TextBox4.Text, "'", "''") & "' "
        ' The provider range uses TextBox5 as the lower bound and TextBox4 as the upper, the
        ' reverse of their numbering.
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length = 0 Then condicioncompra &= "AND P.NUMPROVEEDOR >= '" & Replace(TextBox5.Text, "'", "''") & "'"
        If TextBox5.Text.Length = 0 And TextBox4.Text.Length <> 0 Then condicioncompra &= "AND P.NUMPROVEEDOR <= '" & Replace(TextBox4.Text, "'", "''") & "' "

        'Fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicioncompra &= "AND CO.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        ' Purchase dates cover whole days: the lower bound starts at 00:00:00 and the upper ends
        ' at 23:59:59. With Fecha1 and Fecha2 on the same day, everything dated that day is
        ' selected.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicioncompra &= "AND CO.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicioncompra &= "AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "

        ' The same Fecha1 to Fecha2 window is applied to FECHACOBRO in condicioncobro, kept as its
        ' own fragment apart from the purchase-date filter.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicioncobro &= "AND CO.FECHACOBRO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicioncobro &= "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicioncobro &= "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "

        'Fecha grabación
        Dim cadenaFecha3 As String
        ' The recording date joins each date with the text of textbox20 or textbox21 as a time of
        ' day, and BETWEEN includes both endpoints. The checks look only at the dates, so the time
        ' text is appended whenever its date is filled.
        Dim cadenaFecha4 As String
        cadenaFecha3 = Fecha3.FechaCadena & " " & textbox20.Text
        cadenaFecha4 = Fecha4.FechaCadena & " " & textbox21.Text
        If (Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "") Then condicioncompra &= " AND CO.FECGRA BETWEEN CAST('" & cadenaFecha3 & "' AS DATETIME ) AND CAST('" & cadenaFecha4 & "' AS DATETIME ) "
        If (Fecha3.FechaCadena <> "" And Fecha4.FechaCadena = "") Then condicioncompra &= " AND  CO.FECGRA  >= CAST('" & cadenaFecha3 & "' AS DATETIME ) "
        If (Fecha3.FechaCadena = "" And Fecha4.FechaCadena <> "") Then condicioncompra &= " AND CO.FECGRA   <= CAST('" & cadenaFecha4 & "' AS DATETIME ) "

        ' State filters on the detail rows. RadioButton5 has no line here, so selecting it leaves
        ' condicion without a state filter.
        If RadioButton1.Checked Then condicion = condicion + " AND CD.ESTADO = 1 AND CD.CODSECUENCIA = 0 "
        If RadioButton3.Checked Then condicion = condicion + " AND CD.ESTADO = 1 AND CD.CODSECUENCIA > 0 "
        If RadioButton4.Checked Then condicion = condicion + " AND CD.ESTADO = 0 "
        ' These two subqueries embed condicioncompra, so they must come after every branch,
        ' provider and date line above has finished building it. RadioButton6 and RadioButton7
        ' differ only in the CODTIPOPAGO set, and RadioButton8 adds no subquery. The correlation
        ' CO.NUMEROTOL = P.NUMEROTOL keeps only providers whose matching purchases total more than
        ' zero.
        If RadioButton6.Checked Then condicion = condicion + " and  (SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA WHERE CO.NUMEROTOL = P.NUMEROTOL AND CD.CODPRODUCTO = 1083 AND CO.NUMEROTOL <> '' AND CF.CODTIPOPAGO = 10  " & condicioncompra & " ) > 0  "
        If RadioButton7.Checked Then condicion = condicion + " and  (SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA WHERE CO.NUMEROTOL = P.NUMEROTOL AND CD.CODPRODUCTO = 1083 AND CO.NUMEROTOL <> '' AND CF.CODTIPOPAGO IN (2,16)  " & condicioncompra & "  ) > 0  "
        ' Val keeps only the leading numeric part, so "12a" becomes 12 and text without digits
        ' becomes 0. The number is then compared as a quoted literal.
        If TextBox1.Text <> "" Then condicion = condicion + " AND CD.CODOPERACION = '" & Val(TextBox1.Text) & "' "
        If TextBox2.Text <> "" Then condicion = condicion + " AND CD.CODSECUENCIA = '" & Val(TextBox2.Text) & "' "
    End Sub

    ''' <summary>
    ''' Passes the raw range texts, labels, dates, amounts and the three fragments to
    ''' informe.infRangoComisionSubAgente_Control and binds the returned DataSet to a new report
    ''' object. A fresh viewer window is created and shown maximized on each call, and Show does not
    ''' wait for it to close.
    ''' </summary>
    Private Sub infRangoComisionSubAgente()
        Ver = New VerInformes
        reporte = New Reportes.infRangoComisionSubAgente1
        reporte.SetDataSource(informe.infRangoComisionSubAgente_Control(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, condicioncompra, condicioncobro))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Describes the provider number from PROVEEDOR as "APELLIDO, NOMBRE" with trailing blanks
    ''' trimmed and fills Label10. TextBox4_Validated does the same for Label31.
    ''' </summary>
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Up and Down link the provider fields into the chain TextBox3, TextBox5, TextBox4, Fecha3.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Filters keys and handles '*' like TextBox9_KeyPress, but opens the provider lookup, which
    ''' also lists RUC and NUMEROTOL columns. It compares Campo_clave_tablas with the number 0
    ''' instead of the string "0".
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ingreso)) = 0 Then
            ingreso = 0
        Else
            If ingreso = 13 Then TextBox4.Focus()
        End If
        If ingreso = 42 Then
            buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            ingreso = 0
        End If
        If ingreso = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ingreso)) = 0 Then
            ingreso = 0
        Else
            If ingreso = 13 Then Fecha3.Focus()
        End If
        If ingreso = 42 Then
            buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            ingreso = 0
        End If
        If ingreso = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Exports with whatever condition fields were last built; unlike cmdExcel_Click_1, it does not
    ''' call ArmarCondicion first.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InformeExcel()
    End Sub
    ''' <summary>
    ''' A cancelled dialog leaves fileName empty and only shows a message. Otherwise the data is
    ''' fetched with the same arguments the report uses and written out by CreaObjetoExcel.
    ''' </summary>
    Private Sub InformeExcel()
        Dim fileName As String = ""
        If dlExportar.ShowDialog = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        If fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoComisionSubAgente_Control(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, condicioncompra, condicioncobro)
            CreaObjetoExcel(ds, fileName)
        End If
    End Sub
    ''' <summary>
    ''' Starts Excel through late-bound automation, writes eight headers in row 1, then one row per
    ''' record of the Detalle table sorted by campo3. Columns map as Codigo campo3, Nombre campo4,
    ''' Monto pagado Numero6, Monto retenido Numero4, Cedula campo5, Numero de Cuenta campo6, Modo
    ''' de pago campo11, Banco campo12. Excel is made visible before saving and is left open for the
    ''' user.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)

        '************Creacion del libro de excel**************

        Dim tblStock As New DataTable

        Dim appExcel As Excel.Application = CreateObject("Excel.Application")        'creo la aplicacion en excel
        Dim libro As Excel.Workbook                  'creo el libro
        libro = appExcel.Workbooks.Add()
        Dim seplibro As Excel.Worksheet              'creo una nueva hoja 
        seplibro = libro.Worksheets(1)


        Dim i As Long = 0
        Dim j As Long = 1

        'Escribimos las cabeceras de la planilla
        seplibro.Cells(j, 1) = "Codigo"
        seplibro.Cells(j, 2) = "Nombre"
        seplibro.Cells(j, 3) = "Monto pagado"
        seplibro.Cells(j, 4) = "Monto retenido"
        seplibro.Cells(j, 5) = "Cedula"
        seplibro.Cells(j, 6) = "Numero de Cuenta"
        seplibro.Cells(j, 7) = "Modo de pago"
        seplibro.Cells(j, 8) = "Banco"

        ' Sorting the DefaultView rather than the table orders the rows read below by campo3.
        ' Lookups of "detalle" reach the same table because DataSet table names match without
        ' regard to case when only one table fits.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"

        ' j tracks the sheet row: it starts at header row 1 and is incremented before each write,
        ' so record i lands on row i + 2. An empty table leaves only the headers.
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            j = j + 1
            seplibro.Cells(j, 1) = dsEx.Tables("detalle").DefaultView(i)("campo3")
            seplibro.Cells(j, 2) = dsEx.Tables("detalle").DefaultView(i)("campo4")
            seplibro.Cells(j, 3) = dsEx.Tables("detalle").DefaultView(i)("Numero6")
            seplibro.Cells(j, 4) = dsEx.Tables("detalle").DefaultView(i)("Numero4")
            seplibro.Cells(j, 5) = dsEx.Tables("detalle").DefaultView(i)("campo5")
            seplibro.Cells(j, 6) = dsEx.Tables("detalle").DefaultView(i)("campo6")
            seplibro.Cells(j, 7) = dsEx.Tables("detalle").DefaultView(i)("campo11")
            seplibro.Cells(j, 8) = dsEx.Tables("detalle").DefaultView(i)("campo12")
        Next

        seplibro.Application.Visible = True
        seplibro.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Enter continues the chain Fecha3, Fecha4, textbox20, textbox21, TextBox1, TextBox2 and
    ''' finally cmdMostrar.
    ''' </summary>
    Private Sub fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then Fecha4.Focus()
        If ingreso = 42 Then Mensaje(Fecha3.Mensaje)
    End Sub

    Private Sub fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then textbox20.Focus()
        If ingreso = 42 Then Mensaje(Fecha4.Mensaje)
    End Sub

    Private Sub textbox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox20.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then textbox21.Focus()
    End Sub

    Private Sub textbox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox21.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then TextBox1.Focus()
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox20.Validated
        Call Fuente()
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox21.Validated
        Call Fuente()
    End Sub
    ''' <summary>
    ''' Shows each time field struck through while its check box is cleared and in regular style
    ''' while checked, at TAMANO1 plus a quarter point. It is called from both Validated handlers,
    ''' so the style follows the latest edit.
    ''' </summary>
    Private Sub Fuente()

        If textbox20.Checked = False Then
            textbox20.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Strikeout)
        Else
            textbox20.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Regular)
        End If

        If textbox21.Checked = False Then
            textbox21.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Strikeout)
        Else
            textbox21.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Regular)
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub textbox21_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbox21.ValueChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' TextBox1 and TextBox2 close the arrow loop: Up from TextBox1 returns to textbox21, and Down
    ''' from TextBox2 wraps to TextBox9.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox21.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then TextBox2.Focus()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim ingreso As Short
        ingreso = Asc(e.KeyChar)
        If ingreso = 13 Then cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the condition fields from the current inputs before exporting, so the sheet
    ''' reflects the screen even if Mostrar was never pressed. Validaciones is not run on this path.
    ''' </summary>
    Private Sub cmdExcel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ArmarCondicion()
        InformeExcel()
    End Sub

    End Class
End Namespace
