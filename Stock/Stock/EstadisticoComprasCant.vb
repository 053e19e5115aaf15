' A Windows Forms filter screen for a purchases-by-quantity statistics report. The user enters a
' date range and a branch-number range. Validaciones checks them, ArmarCondicion turns them into
' an SQL fragment held in condicion, and infEstadisticoCompras passes that fragment to informe and
' shows the filled report in a maximised viewer. _Load sets captions, clears the fields and reads
' window state and gradient colours from ElriVo.xml beside the assembly; _Closing writes the same
' keys back to that file. Enter and the arrow keys move focus between the date and branch boxes,
' and "*" in a branch box opens a lookup.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class EstadisticoComprasCant

    Dim i As Integer
    ''' <summary>
    ''' SQL filter text rebuilt by ArmarCondicion on each Mostrar click and read by
    ''' infEstadisticoCompras. Every clause starts with "AND ", so the string stays empty when no
    ''' filter is set.
    ''' </summary>
    Dim condicion As String
    Dim orden As String

    ''' <summary>
    ''' Colour names taken by ColorChanged from the two colour pickers; _Closing stores them under
    ''' the keys Name &amp; "Color1" and Name &amp; "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Refreshing repaints the form so OnPaintBackground draws the gradient with the newly
        ' chosen colours.
        Me.Refresh()
        ' Stores Color.Name so that Configuraciones can rebuild the colour with Color.FromName on
        ' the next load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a forward-diagonal gradient across the client area,
    ''' running from TopLeftColor at the top-left corner to BottomRightColor at the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        With CType(e, System.Windows.Forms.PaintEventArgs)
            Dim objBrush As System.Drawing.Brush

            ' LinearGradientBrush throws on an empty rectangle, as when the form is minimised; the
            ' empty Catch then skips painting for that pass.
            Try
                ' NOTE: Both LinearGradientBrush and LinearGradientMode are found 
                ' in the System.Drawing.Drawing2D namespace.
                objBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                                                    Me.TopLeftColor.Color, _
                                                                    Me.BottomRightColor.Color, _
                                                                    System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

                'Call the FillRectangle method with the appropriate
                ' brush, x, y, width of the rectangle, and height of 
                ' the rectangle parameters.
                .Graphics.FillRectangle(objBrush, Me.ClientRectangle)

            Catch

            Finally
                ' The brush holds GDI+ resources, so it is disposed whether or not the fill
                ' succeeded.
                If Not objBrush Is Nothing Then objBrush.Dispose()
            End Try
        End With

    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A full repaint stretches the gradient over the new client size instead of painting only
        ' the newly exposed strip.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly folder. It expects &lt;configuration&gt;&lt;Usuario&gt;
    ''' with add elements that carry key and value attributes. The key equal to the form Name holds
    ''' the window state, where "1" means maximised and anything else means normal. The keys Name
    ''' &amp; "Color1" and Name &amp; "Color2" hold colour names for Color.FromName. A failure from
    ''' Load is not caught here.
    ''' </summary>
    Private Sub Configuraciones()

        Dim objetoEnsamblado As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = objetoEnsamblado.Location

        Dim Temp As String = ubicacion

        Temp = System.IO.Path.GetDirectoryName(ubicacion)

        Dim ArchivoXML As FileInfo = New FileInfo(Temp & "\" & "ElriVo.xml")

        Dim dXmlDocument As New XmlDocument
        dXmlDocument.Load(ArchivoXML.FullName)

        Dim oNodo As XmlNode
        ' Walks each child of configuration/Usuario. Nodes other than add elements are skipped,
        ' and a later matching entry overrides an earlier one.
        For Each oNodo In dXmlDocument.Item("configuration").Item("Usuario")

            If oNodo.Name = "add" Then
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If oNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(oNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(oNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones but writes instead of reads. It changes only add entries that
    ''' already exist, so if the file has no key for this form's Name, nothing is saved for it.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim objetoEnsamblado As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = objetoEnsamblado.Location

        Dim Temp As String = ubicacion

        Temp = System.IO.Path.GetDirectoryName(ubicacion)

        Dim ArchivoXML As FileInfo = New FileInfo(Temp & "\" & "ElriVo.xml")

        Dim dXmlDocument As New XmlDocument
        dXmlDocument.Load(ArchivoXML.FullName)

        Dim oNodo As XmlNode
        For Each oNodo In dXmlDocument.Item("configuration").Item("Usuario")

            If oNodo.Name = "add" Then
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the maximised state is recorded as "1"; normal and minimised are both
                    ' saved as "0" and restore as a normal window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    oNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If

        Next

        ' Save rewrites the whole ElriVo.xml, keeping every entry this loop did not touch.
        dXmlDocument.Save(ArchivoXML.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; key code 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub

    Private Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label5.Text = ""
        Me.Label6.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        ' Builds "01/", the two-digit current month and the year. In month 3 this gives "01/03/"
        ' plus the year, so the range starts on the first of the month when the culture reads the
        ' day first.
        Me.Fecha1.Text = CDate("01/" & Now.Month.ToString.PadLeft(2, CChar("0")) & "/" & Now.Year).ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        Me.Fecha1.Focus()
    End Sub

    Private Sub Texto()
        Me.Label1.Text = "Desde Fecha"
        Me.Label2.Text = "Hasta Fecha"
        Me.Label3.Text = "Desde Sucursal"
        Me.Label4.Text = "Hasta Sucursal"

        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"

        Me.Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Me.Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' Texto runs once from _Load, so this handler is attached once; calling Texto again would
        ' attach it a second time.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Captions come first, then defaults; Configuraciones runs last so that the saved window state
    ''' and colours override the designer values.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion must run before infEstadisticoCompras because the report reads the
        ' condicion field it fills. Nothing runs if validation fails.
        If Validaciones() Then
            ArmarCondicion()
            infEstadisticoCompras()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not found in StringCadena are rejected by zeroing KeyAscii, which sets
        ' Handled below. Enter moves focus but is not swallowed.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox2.Focus()
            End If

            If KeyAscii = 42 Then
                ' "*" opens the branch lookup. A returned key of "0" is treated as no selection
                ' and leaves the box untouched; otherwise Tag gets the key, Text the branch number
                ' and Label5 the description.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    Me.TextBox1.Tag = Campo_clave_tablas
                    Me.TextBox1.Text = Campo_numero_tablas
                    Me.Label5.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

        End If

        ' Only a zeroed key is swallowed; every other accepted character reaches the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Same filtering and lookup as TextBox1_KeyPress, but it fills TextBox2 and Label6, and
        ' Enter moves on to cmdMostrar.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdMostrar.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    Me.TextBox2.Tag = Campo_clave_tablas
                    Me.TextBox2.Text = Campo_numero_tablas
                    Me.Label6.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves on to Fecha2. "*" shows the date control's own Mensaje text and still passes
        ' through to the control.
        If KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter from the second date continues to the first branch box, matching the Down-arrow
        ' order.
        If KeyAscii = 13 Then
            Me.TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down follow the same order as Enter, Fecha1, Fecha2, TextBox1, TextBox2,
        ' cmdMostrar; Handled stops the control's default arrow behaviour.
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.cmdMostrar.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from the first date wraps round to the last branch box.
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The text from funcion.descripcion_rango is shown with Mensaje whenever the box loses
        ' focus after validation.
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label5, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    Public Function Validaciones() As Boolean
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            ' Branch numbers are compared as text, not as numbers, so the range "9" to "10" is
            ' rejected because "1" sorts before "9". The check applies only when both boxes are
            ' filled.
            If Me.TextBox2.Text < Me.TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox1.Focus()
                Return False
            End If
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' Date checks run only when both dates are entered; an open-ended range always passes.
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' Both dates must fall in the same calendar year. For example, 20 December to 10
            ' January is rejected even though the span is short.
            If Me.Fecha1.FechaDate.Year <> Me.Fecha2.FechaDate.Year Then
                Mensaje("El rango máximo entre fechas debe ser de un año")
                Me.Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub ArmarCondicion()

        ' Reset first so that clauses from a previous click do not accumulate.
        condicion = ""

        ' The three branch cases cover both bounds, lower bound only and upper bound only. With
        ' "3" and "7" the result is "AND S.NUMSUCURSAL >= '3' AND S.NUMSUCURSAL <= '7' ". Quotes
        ' are doubled before the value goes into the SQL literal.
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If

        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Replace("'", "''") & "'"
        End If

        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' The bounds cover whole days, 00:00:00 on the first date to 23:59:59 on the last. The
            ' date string is passed as typed, so the server's date settings decide how it is read.
            condicion = condicion & "AND C.FECHACOMPRA  >= CAST('" & Me.Fecha1.FechaCadena.Replace("'", "''") & " 00:00:00 ' AS DATETIME) AND C.FECHACOMPRA  <= CAST('" & Me.Fecha2.FechaCadena.Replace("'", "''") & " 23:59:59 ' AS DATETIME) "
        End If

        'PRIMERA FECHA
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND C.FECHACOMPRA >= CAST('" & Me.Fecha1.FechaCadena.Replace("'", "''") & " 00:00:00 ' AS DATETIME) "
        End If

        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND C.FECHACOMPRA <= CAST('" & Me.Fecha2.FechaCadena.Replace("'", "''") & " 23:59:59 ' AS DATETIME) "
        End If

    End Sub

    Private Sub infEstadisticoCompras()
        ' A new viewer is created on each call, so repeated clicks open separate report windows.
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoComprasCantidadDep
        ' The branch descriptions from the labels and the raw date strings go to informe together
        ' with the decimal setting and the SQL filter.
        reporte.SetDataSource(informe.infEstadisticoComprasCantidad_Dep(Me.Label5.Text, Me.Label6.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, CANDECIMALESCANTIDAD, condicion))
        ' Hides the group tree so the report fills the viewer.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim i As String
        ' sender is late-bound, so this works only for controls that expose SelectionStart and
        ' Select.
        i = sender.SelectionStart
        ' Auto-advances through a dd/mm/yyyy mask. A caret at 2, just after the day, selects the
        ' two month digits at 3; a caret at 5 selects the four year digits at 6.
        Select Case i
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' Selecting the first two characters lets typing replace the day at once.
        sender.Select(0, 2)
    End Sub

End Class
End Namespace
