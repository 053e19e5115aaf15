' Runs a report form for collections from the previous month. The user picks a date range within
' one month, a range of collection-branch numbers and a range of city numbers. Load sets the
' labels, clears the fields and restores the window state and gradient colours from ElriVo.xml,
' and Closing writes them back to the same file. Mostrar runs Validaciones, then ArmarCondicion,
' which fills condicion and condicion2, then infRangoCargaMensual, which passes both to
' informe.infCobranzasMesAnterior and shows the result in a new viewer. Enter and the arrow keys
' cycle focus through the six inputs, and "*" in a number box opens a table lookup.
Namespace Stock
Partial Public Class RangoCobranzasMesAnterior

    Dim SentSucursal As New Global.SentSucursal.Sucursal
    Dim SentCliente As New Global.SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    Dim tipo As Integer
    ''' <summary>
    ''' Built by ArmarCondicion and read by infRangoCargaMensual. condicion holds the branch and
    ''' city range filters plus the sale cut-off. condicion2 holds the same filters plus the
    ''' collection-date window.
    ''' </summary>
    Dim condicion As String
    Dim condicion2 As String
    ''' <summary>
    ''' Reset to empty before each report is built.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Colour names that _Closing writes back to the config file under the form's Name plus
    ''' "Color1" or "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Only BottomRightColor raises this, but both names are taken here. _Closing also takes them
    ''' from the current colours before writing Color1 and Color2 back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        ' Refresh makes OnPaintBackground redraw the gradient with the new colour.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' in place of the plain background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        ' LinearGradientBrush throws on a rectangle with zero width or height, as when the form is
        ' minimized. The empty Catch then lets that paint pass without drawing.
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br stays Nothing when the constructor throws, so the check keeps Dispose from
            ' running on a null reference.
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so the whole form must repaint on resize.
        ' Otherwise newly exposed strips would keep a gradient sized for the old dimensions.
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        Dim oAsm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim sAsmLocation As String = oAsm.Location
        Dim sDirectory As String = sAsmLocation
        sDirectory = IO.Path.GetDirectoryName(sAsmLocation)
        ' Settings live in ElriVo.xml beside the executing assembly, as add key/value entries
        ' under configuration/Usuario.
        Dim fiAppConfig As New IO.FileInfo(sDirectory + "\ElriVo.xml")

        ' Load throws if ElriVo.xml is not beside the assembly, so the file must exist before the
        ' form loads.
        Dim configXDoc As New Xml.XmlDocument
        configXDoc.Load(fiAppConfig.FullName)
        ' Only "add" children are read, and each must carry both a key and a value attribute. A
        ' key equal to the form's Name holds the window state, and Name plus "Color1" or "Color2"
        ' holds a colour.
        For Each oNode As Xml.XmlNode In configXDoc.Item("configuration").Item("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized 'Maximizamos Siempre la Ventana
                    Else
                        Me.WindowState = FormWindowState.Normal 'Restauramos la ventana para dejarla en su posición y tamaño original
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The colour is stored by its Color.Name and read back with Funcion.AColor.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse, writing the current window state and colour names into
    ''' the same ElriVo.xml entries.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Both names are read again here because ColorChanged only fires for BottomRightColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Dim oAsm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim sAsmLocation As String = oAsm.Location
        Dim sDirectory As String = sAsmLocation
        sDirectory = IO.Path.GetDirectoryName(sAsmLocation)

        Dim fiAppConfig As New IO.FileInfo(sDirectory + "\ElriVo.xml")

        Dim configXDoc As New Xml.XmlDocument

        configXDoc.Load(fiAppConfig.FullName)

        ' Only entries that already exist are updated and none are added. A form with no entries
        ' under Usuario therefore saves nothing.
        For Each oNode As Xml.XmlNode In configXDoc.Item("configuration").Item("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file, and entries for other forms are written back unchanged.
        configXDoc.Save(fiAppConfig.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. It closes the form on Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Keys.Escape has the value 27, the same as the Esc character code, so comparing the ASCII
        ' value to the enum works.
        If KeyAscii = Keys.Escape Then Me.Close()

    End Sub

    Private Sub Limpiar()
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label13.Text = ""
        Label12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        ' Both dates are reset to today. That gives a one-day range in a single month, which
        ' passes Validaciones as it stands.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        Fecha1.Focus()
    End Sub

    Private Sub Texto()
        Label11.Text = "Desde Rendidor"
        Label9.Text = "Hasta Rendidor"
        Label5.Text = " Desde Fecha Mov."
        Label23.Text = "Hasta Fecha Mov."
        Label34.Text = "Desde Zona Impositiva"
        Label33.Text = "Hasta Zona Impositiva"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' Texto runs from _Load, which attaches Salir to the form's KeyPress.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call AsignarEventos(Me)
        ' Runs after Limpiar, so the stored window state and colours are applied to an already
        ' reset form.
        Configuraciones()
        Fecha1.Focus()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The order matters. infRangoCargaMensual reads the condicion fields, so ArmarCondicion
        ' must run after validation and before the report is built.
        If Validaciones() Then
            ArmarCondicion()
            infRangoCargaMensual()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' StringCadena is the whitelist of accepted characters, and anything outside it is zeroed and
    ''' swallowed. Because the check runs first, StringCadena must contain Chr(13) and "*" for Enter
    ''' and the lookup to work. On "*" the CIUDAD lookup runs, and a nonzero Campo_clave_tablas
    ''' means a row was picked: its key goes to Tag, its number to Text and its description to
    ''' Label31.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        ' Marking the event handled keeps rejected characters and the "*" out of the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter and "*" lookup as TextBox15. Enter here moves focus to cmdMostrar so the report
    ''' can be run directly.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox15 but looks up SUCURSAL_COB. The result fills TextBox6 and Label13,
    ''' and Enter moves focus to TextBox5.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper end of the branch range. It uses the SUCURSAL_COB lookup, fills Label12 and passes
    ''' Enter on to TextBox15.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter copies the start date into the end date. The range then defaults to a single
            ' day and stays within the month that Validaciones requires.
            Fecha2.Text = Fecha1.Text
            Fecha2.Focus()
        End If
        ' "*" shows the date control's Mensaje text. The event is not marked handled, so the key
        ' still reaches the control.
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' The arrow-key handlers form one cycle: Fecha1, Fecha2, TextBox6, TextBox5, TextBox15,
    ''' TextBox16 and back to Fecha1. Down moves forward and Up moves back.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first date wraps to TextBox16, the last field in the cycle.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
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
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the box, the typed number and Label13 go to funcion.descripcion_rango with the
    ''' SUCURSAL_COB columns and the company code, and whatever message it returns is shown.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same lookup as the branch boxes, but against the CIUDAD table's number and description
    ''' columns.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Shows the date control's own message on leaving it.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    Public Function Validaciones() As Boolean

        ' The order check applies only when both dates are filled in. For example, a start day of
        ' 10 and an end day of 5 in the same month fails, and focus returns to Fecha2.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        ' The sale cut-off comes from Fecha1's month alone, so both dates must fall in the same
        ' month of the same year.
        If Not (Fecha1.FechaDate.Month = Fecha2.FechaDate.Month And Fecha1.FechaDate.Year = Fecha2.FechaDate.Year) Then
            Mensaje("El mes ingresado debe ser el mismo!")
            Fecha1.Focus()
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Doubles each single quote, so a value like O'Brien becomes O''Brien and stays inside the SQL
    ''' string literal it is placed in.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    Private Sub ArmarCondicion()

        condicion = ""
        condicion2 = ""

        ' Each range has three cases. Both ends filled gives a closed range, one end filled gives
        ' an open-ended bound, and neither filled adds no filter. Every fragment starts with AND,
        ' so the query receiving it must already have a WHERE clause.
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD >= '" & SinComillas(TextBox15.Text) & "' AND CU.NUMCIUDAD <= '" & SinComillas(TextBox16.Text) & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD >= '" & SinComillas(TextBox15.Text) & "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD <= '" & SinComillas(TextBox16.Text) & "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB >= '" & SinComillas(TextBox6.Text) & "' AND SCO.NUMSUCURSALCOB <= '" & SinComillas(TextBox5.Text) & "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB >= '" & SinComillas(TextBox6.Text) & "'"
        End If
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB <= '" & SinComillas(TextBox5.Text) & "' "
        End If
        ' condicion2 copies the range filters before any date parts are added, so both strings
        ' share the same branch and city filters.
        condicion2 = condicion
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Fecha1.Text is expected as dd/MM/yyyy. Substring(3, 7) takes the MM/yyyy part, and
            ' "01/" is prefixed to make the first day of that month, so only sales before that
            ' month are counted. Text shorter than ten characters would make Substring throw.
            condicion = condicion & "AND V.FECHAVENTA < CAST('01/" & Fecha1.Text.Substring(3, 7) & "' AS DATETIME) "
            ' condicion2 also limits collections to between Fecha1 and Fecha2, both ends
            ' inclusive, alongside the same sale cut-off.
            condicion2 = condicion2 & "AND V.FECHAVENTA < CAST('01/" & Fecha1.Text.Substring(3, 7) & "' AS DATETIME) AND COB.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST(COB.FECHACOBRO AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "

        End If

    End Sub

    Private Sub infRangoCargaMensual()
        Ver = New VerInformes
        reporte = New Reportes.infListadoCobranzasdelMes
        orden = ""
        If orden <> "" Then orden &= ", "
        ' Passes the two branch descriptions, the raw date strings, both condition fragments, the
        ' empty order, tipo as a byte and the literal "ANTERIOR". The returned data becomes the
        ' report's source.
        reporte.SetDataSource(informe.infCobranzasMesAnterior(Label13.Text, Label12.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, 0, condicion, condicion2, orden, 0, CByte(tipo), "ANTERIOR"))
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized

        ' Each click creates a new viewer and report, so repeated runs open separate maximized
        ' windows.
        Ver.Show()
    End Sub

    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus, TextBox6.GotFocus
        Dim aux As TextBox
        aux = CType(sender, TextBox)
        ' Selecting the existing number lets the next keystroke replace it rather than append to
        ' it.
        If aux.Text.Length > 0 Then aux.SelectAll()
    End Sub

    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged, Fecha1.TextChanged
        ' When typing reaches position 2, past the day digits, the month characters 3–4 are
        ' selected. At position 5 the year characters 6–9 are selected, so entry moves through
        ' dd/MM/yyyy one segment at a time. sender is used late-bound.
        Dim posicion As String = sender.SelectionStart
        Select Case posicion
            Case Is = 2
                sender.Select(3, 2)
            Case Is = 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus, Fecha1.GotFocus
        ' Focus always starts on the two day characters, matching the segment stepping in
        ' Fecha_TextChanged.
        sender.Select(0, 2)
    End Sub
End Class
End Namespace
