' A Windows Forms dialog that collects a seller range, a date range and a commission-process id
' range, then opens a Crystal report of seller commissions. On load it wires events, clears the
' fields, sets the captions, and applies the window state and gradient colours stored in
' ElriVo.xml. On closing it writes those same entries back. Pressing Mostrar turns the filled-in
' fields into the SQL fragment kept in condiciones and passes it, along with the raw field values,
' to informe.InfComisionesVendedores. Seller lookups share state through Campo_clave_tablas and
' Campo_numero_tablas, which the key handlers read after calling Buscar_Tabla.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Namespace Stock
Partial Public Class ComisionVendedor
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' ArmarCondicion resets this to empty and rebuilds it on every Mostrar click. Each clause it
    ''' appends begins with "AND ".
    ''' </summary>
    Dim condiciones As String = ""
    Private canDecimales As Integer
    ''' <summary>
    ''' Color1 and Color2 are set only in ColorChanged and are written to ElriVo.xml by _Closing.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Dim orden As String
    Private sentFuncion As New Funcion.Funcion

    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints so the gradient shows the new colours, and keeps both colour names so they can be
    ''' stored when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
       TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour. The empty Catch swallows any failure from creating the brush, such as
    ''' the error raised for an empty client area when the form is minimized. The Finally block
    ''' disposes the brush whenever one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush( _
               ClientRectangle, TopLeftColor.Color, _
               BottomRightColor.Color, _
               System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so any change in size must repaint the whole
    ''' surface.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, the "add"
    ''' entry keyed by the form name holds "1" for maximized; any other value means normal. The
    ''' entries keyed name&amp;"Color1" and name&amp;"Color2" hold colour names for the gradient.
    ''' </summary>
    Private Sub Configuraciones()
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strPath As String = a.Location
        Dim strFolder As String
        strFolder = strPath
        strFolder = System.IO.Path.GetDirectoryName(strPath)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(strFolder & "\ElriVo.xml")
        Dim docXML As XmlDocument
        docXML = New XmlDocument
        docXML.Load(infoReader.FullName)
        Dim nodo As XmlNode
        ' Every child of Usuario is visited, and an "add" node can match at most one of the three
        ' keys. If the file or either element is missing, an exception is raised here, and
        ' Configuraciones does not catch it, so it reaches _Load.
        For Each nodo In docXML.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored text is turned into a Color by Funcion.AColor.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next nodo
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same file and keys, overwriting the values of entries that
    ''' already exist. No node is created for a missing key, so a key that is absent from the file
    ''' is never saved. The window state is stored as "1" for maximized and "0" for anything else.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strPath As String = a.Location
        Dim strFolder As String
        strFolder = strPath
        strFolder = System.IO.Path.GetDirectoryName(strPath)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(strFolder & "\ElriVo.xml")
        Dim docXML As XmlDocument
        docXML = New XmlDocument
        docXML.Load(infoReader.FullName)
        Dim nodo As XmlNode
        For Each nodo In docXML.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next nodo
        ' Rewrites the whole document to the same path it was loaded from.
        docXML.Save(infoReader.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in texto; the Escape character (27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim CaracterAscii As Short
        CaracterAscii = Asc(e.KeyChar)
        If CaracterAscii = 27 Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Empties the seller range and sets the upper date to today. It also zeroes
    ''' Campo_clave_tablas, so a lookup result from earlier is not taken for a new selection.
    ''' </summary>
    Sub Limpiar()
        TextBox3.Text = ""
        TextBox4.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Now.ToShortDateString
        Campo_clave_tablas = 0
    End Sub
    Sub texto()
        Label2.Text = "Desde Vendedor"
        Label7.Text = "Hasta Vendedor"
        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' texto runs once from _Load; calling it again would attach Salir a second time.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours override the designer
    ''' defaults and the values set by the earlier steps.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones currently always returns True, so every click builds the condition and opens
    ''' the report.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Not Validaciones() Then Exit Sub
        ArmarCondicion()
        InfComisionesVendedores()
    End Sub

    ''' <summary>
    ''' The filter runs first: any character not in StringCadena becomes 0 and is discarded. The '*'
    ''' (42) lookup and the Enter (13) jump therefore only work if StringCadena contains those
    ''' characters. For example, a letter that is missing from StringCadena is swallowed by setting
    ''' e.Handled.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim CaracterAscii As Short

        CaracterAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(CaracterAscii)) = 0 Then
            CaracterAscii = 0
        Else

        End If

        If CaracterAscii = 42 Then

            Buscar_Tabla("VENDEDOR", "RTRIM(DESVENDEDOR)", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key means a row was picked. The key goes into Tag and the visible number
            ' into Text, and both are later passed to the report query.
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            CaracterAscii = 0
        End If

        If CaracterAscii = 13 Then
            TextBox4.Focus()
            CaracterAscii = 0
        End If

        ' Zero marks every key that was consumed above, so the TextBox never receives it.
        If CaracterAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same filter and lookup as TextBox3_KeyPress, but Enter moves on to Fecha1.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim CaracterAscii As Short

        CaracterAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(CaracterAscii)) = 0 Then
            CaracterAscii = 0
        Else

        End If

        If CaracterAscii = 42 Then

            Buscar_Tabla("VENDEDOR", "RTRIM(DESVENDEDOR)", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
            End If
            CaracterAscii = 0
        End If

        If CaracterAscii = 13 Then
            Fecha1.Focus()
            CaracterAscii = 0
        End If

        If CaracterAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Dates are not filtered, and no key is marked handled, so the date control still receives
    ''' every key. Enter moves to Fecha2, and '*' shows the control's Mensaje.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim CaracterAscii As Short
        CaracterAscii = Asc(e.KeyChar)


        If CaracterAscii = 13 Then
            Fecha2.Focus()
        End If
        If CaracterAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter continues the field chain into TextBox5, the lower process id.
    ''' </summary>
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim CaracterAscii As Short
        CaracterAscii = Asc(e.KeyChar)
        If CaracterAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
        If CaracterAscii = 13 Then
            TextBox5.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Applies the same StringCadena filter as the seller boxes; an accepted Enter does nothing
    ''' extra.
    ''' </summary>
    Private Sub textbox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim CaracterAscii As Short

        CaracterAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(CaracterAscii)) = 0 Then
            CaracterAscii = 0
        Else
            If CaracterAscii = 13 Then
            End If
        End If

        If CaracterAscii = 0 Then
            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Applies the StringCadena filter; an accepted Enter moves focus to the Mostrar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim CaracterAscii As Short
        CaracterAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(CaracterAscii)) = 0 Then
            CaracterAscii = 0
        Else
            If CaracterAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If

        If CaracterAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The four KeyDown handlers link TextBox3, TextBox4, Fecha1 and Fecha2 in a chain for the
    ''' arrow keys. Up on the first field and Down on the last are swallowed rather than passed to
    ''' the control.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                e.Handled = True
            Case Is = Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Is = Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Is = Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Is = Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Copies the lower seller into the upper one, so a single entry becomes a one-seller range.
    ''' For example, typing 5 and leaving the box gives a range of 5 to 5 unless TextBox4 is then
    ''' changed.
    ''' </summary>
    Private Sub TextBoX3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label19, "NUMVENDEDOR", "VENDEDOR", "RTRIM(DESVENDEDOR)", EmpCodigo))
        TextBox4.Text = TextBox3.Text
    End Sub

    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label31, "NUMVENDEDOR", "VENDEDOR", "RTRIM(DESVENDEDOR)", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' A blank upper date falls back to today, so the report is bounded by the current date by
    ''' default.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If

    End Sub


    ''' <summary>
    ''' porRemitente and porConsignatario are never assigned, so zero is passed for both. The report
    ''' opens non-modally in a maximized viewer, and the group tree is hidden.
    ''' </summary>
    Sub InfComisionesVendedores()
        Dim porRemitente As Integer
        Dim porConsignatario As Integer
        Ver = New VerInformes
        ' A date field that holds only separators counts as blank. For example, "  /  /    "
        ' becomes all spaces once the slashes are removed, trims to length 0, and is sent as "".
        Dim Desde_Fecha As String = If(Fecha1.Text.Replace("/", "").Trim.Length > 0, Fecha1.Text, "")
        Dim Hasta_Fecha As String = If(Fecha2.Text.Replace("/", "").Trim.Length > 0, Fecha2.Text, "")

        reporte = New Reportes.InfComisionesVendedores
        reporte.SetDataSource(informe.InfComisionesVendedores(Desde_Fecha, Hasta_Fecha, TextBox3.Text, TextBox4.Text, TextBox3.Tag, TextBox4.Tag, porRemitente, porConsignatario, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized

        Ver.Show()

    End Sub

    ''' <summary>
    ''' Builds three independent filters. For each pair, both bounds give a two-sided clause, one
    ''' bound gives a one-sided clause, and neither adds nothing. The blank test for dates matches
    ''' the one in InfComisionesVendedores, so a date clause is only added when a matching value is
    ''' sent.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        Dim Fdesde As String = Fecha1.Text.Replace("/", "").Trim
        Dim Fhasta As String = Fecha2.Text.Replace("/", "").Trim
        '
        If Fdesde <> "" AndAlso Fhasta <> "" Then
            ' The date and seller clauses only name parameters such as @DESDEFECHA; their values
            ' are not written into the text.
            condiciones &= "AND CV.FECHAVENTA BETWEEN @DESDEFECHA AND @HASTAFECHA "
        ElseIf Fdesde <> "" Then
            condiciones &= "AND CV.FECHAVENTA >= @DESDEFECHA "
        ElseIf Fhasta <> "" Then
            condiciones &= "AND CV.FECHAVENTA <= @HASTAFECHA "
        End If

        If TextBox3.Text.Trim.Length > 0 AndAlso TextBox4.Text.Trim.Length > 0 Then
            condiciones &= "AND V.NUMVENDEDOR >= @DESDEVEND AND V.NUMVENDEDOR <= @HASTAVEND "
        ElseIf TextBox3.Text.Trim.Length > 0 Then
            condiciones &= "AND V.NUMVENDEDOR >= @DESDEVEND "
        ElseIf TextBox4.Text.Trim.Length > 0 Then
            condiciones &= "AND V.NUMVENDEDOR <= @HASTAVEND "
        End If

        If TextBox5.Text.Trim.Length > 0 AndAlso TextBox6.Text.Trim.Length > 0 Then
            ' Process ids are embedded directly as numbers. Val reads only the leading numeric
            ' part, and CLng rounds it. For example, "12abc" gives 12 and "7.6" gives 8.
            condiciones &= "AND IDPROCESOCOMISION >=" & CLng(Val(TextBox5.Text)) & " AND IDPROCESOCOMISION <=" & CLng(Val(TextBox6.Text))
        ElseIf TextBox5.Text.Trim.Length > 0 Then
            condiciones &= "AND IDPROCESOCOMISION >= " & CLng(Val(TextBox5.Text))
        ElseIf TextBox6.Text.Trim.Length > 0 Then
            condiciones &= "AND IDPROCESOCOMISION <= " & CLng(Val(TextBox6.Text))
        End If

    End Sub
    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub


    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Always returns True, so the check in cmdMostrar_Click never stops the report.
    ''' </summary>
    Function Validaciones() As Boolean
        Return True
    End Function

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' No filter is applied here. Enter goes to TextBox6, and from there TextBox6_KeyPress moves
    ''' focus to Mostrar.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim CaracterAscii As Short
        CaracterAscii = Asc(e.KeyChar)
        If CaracterAscii = 13 Then
            TextBox6.Focus()
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim CaracterAscii As Short
        CaracterAscii = Asc(e.KeyChar)
        If CaracterAscii = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub
End Class
End Namespace
