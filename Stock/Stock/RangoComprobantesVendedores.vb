' Collects ranges of branch, voucher type, validity date and seller, turns them into a SQL
' condition fragment and an ORDER BY column list, and opens a report filled with the data that
' SentInformes.infRangoVendedor returns for them. On load, the text boxes get their defaults and
' captions, and the window size and gradient colours are restored from ElriVo.xml; closing writes
' them back. The fields condiciones and orden carry state between ArmarCondicion, ArmarOrden and
' cmdMostrar_Click, so both builders must run right before the report call. Enter and the arrow
' keys move focus between the boxes, and '*' opens a lookup or inserts today's date.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Reflection
Imports System.IO
Imports System.Xml
Namespace Stock
Partial Public Class RangoComprobantesVendedores
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies the report data in cmdMostrar_Click from the filters gathered on this form.
    ''' </summary>
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Used to build the branch and voucher type conditions and to fetch the descriptions shown in
    ''' the labels.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim decimales, canDecimales As Integer
    ''' <summary>
    ''' Rebuilt from scratch by each ArmarCondicion call. Each clause this form appends itself
    ''' begins with " AND", so the fragment is meant to follow an existing predicate.
    ''' </summary>
    Dim condiciones As String
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Assigned only in ColorChanged and written to the file by _Closing.
    ''' </summary>
    Private Color1, Color2 As String
    ''' <summary>
    ''' ORDER BY column list from ArmarOrden. It stays empty when the combo selection matches no
    ''' case.
    ''' </summary>
    Dim orden As String
#Region " Código generado por el Diseñador de Windows Forms "
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints the form so that OnPaintBackground draws the gradient with the new colour.
        Me.Refresh()
        ' Color.Name gives a name for known colours and a hex ARGB string for others. _Closing
        ' saves these strings and Configuraciones reads them back through Funcion.AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' instead of the default background. Errors while building or filling the brush are swallowed,
    ''' so painting never throws. For example, LinearGradientBrush rejects an empty rectangle, which
    ''' happens when the window is minimised.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            Try
                brush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            ' Runs even when the fill failed, so the GDI brush is always released.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. Under configuration/Usuario, it looks for
    ''' "add" entries keyed by the form name, name+"Color1" and name+"Color2". A value of "1"
    ''' maximises the window, anything else leaves it normal. A missing file throws in Load. An
    ''' "add" entry without a key or value attribute throws on GetNamedItem(...).Value. A missing
    ''' key leaves the designer default.
    ''' </summary>
    Private Sub Configuraciones()
        Dim exeAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strFullName As String = exeAssembly.Location
        Dim strPath As String = strFullName
        ' Keeps only the folder of the assembly file, so the settings file is looked up beside the
        ' executable.
        strPath = Path.GetDirectoryName(strFullName)
        Dim fic As New FileInfo(strPath & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fic.FullName)
        ' If configuration or Usuario is missing, Item returns Nothing and the loop throws. Child
        ' nodes that are not "add", such as XML comments, are skipped.
        For Each node As XmlNode In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                ' Name is the form's Name property, so the keys are specific to each form. The
                ' three key tests are independent, and an entry that matches none of them changes
                ' nothing.
                If node.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Updates only entries that already exist in ElriVo.xml, and never adds new ones. The whole
    ''' file is then saved back over itself.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim exeAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strFullName As String = exeAssembly.Location
        Dim strPath As String = strFullName
        strPath = Path.GetDirectoryName(strFullName)
        Dim fic As New FileInfo(strPath & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fic.FullName)
        For Each node As XmlNode In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Writes the same "1"/"0" convention that Configuraciones reads back on the
                    ' next load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the file in place. An unwritable file makes this throw while the form is
        ' closing.
        doc.Save(fic.FullName)
    End Sub
#End Region
    ''' <summary>
    ''' Closes the form when Escape (ASCII 27) is pressed.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Close()
    End Sub
    ''' <summary>
    ''' Blanks every range box and description label, then sets both dates to today, so the default
    ''' report covers a single day.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox10.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        TextBox3.Text = funFecha()
        TextBox4.Text = funFecha()
        ' The combo has to be refilled before SelectedIndex is set. Setting index 0 on an empty
        ' list throws ArgumentOutOfRangeException, and index 0 is "VENDEDOR".
        cargarcombobox()
        FlatComboBox3.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Rebuilds condiciones from the current box texts. The branch range uses TextBox1/TextBox10
    ''' and the voucher type range uses TextBox5/TextBox6, both through armar_condiciones_informe.
    ''' The date and seller ranges are built here, and each has three cases: both ends, only Desde,
    ''' or only Hasta. When both ends are empty, nothing is added.
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox10, 10, 0)
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "T.NUMTIPOCOMPRO", TextBox5, TextBox6, 10, 0)
        If TextBox3.Text <> "" And TextBox4.Text <> "" Then
            ' The date text goes in exactly as it stands after validation, and CAST reads it by
            ' the database session's date format. Doubling single quotes keeps the typed value
            ' inside the SQL literal.
            condiciones = condiciones & " AND NR.FECHAVALIDEZ BETWEEN CAST('" & TextBox3.Text.Trim.Replace("'", "''") & "' AS DATETIME) AND CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
        End If
        If TextBox3.Text <> "" And TextBox4.Text = "" Then
            condiciones = condiciones & " AND NR.FECHAVALIDEZ>= CAST('" & TextBox3.Text.Trim.Replace("'", "''") & "'AS DATETIME) "
        End If
        If TextBox3.Text = "" And TextBox4.Text <> "" Then
            condiciones = condiciones & " AND NR.FECHAVALIDEZ<= CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
        End If
        'VENDEDOR
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            ' Uses the typed seller numbers, not the lookup key kept in Tag. For example,
            ' TextBox11 "5" and TextBox12 empty take the next branch and give " AND VD.NUMVENDEDOR
            ' >= '5'".
            condiciones = condiciones & " AND VD.NUMVENDEDOR >= '" & TextBox11.Text.Replace("'", "''") & "' AND VD.NUMVENDEDOR <= '" & TextBox12.Text.Replace("'", "''") & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condiciones = condiciones & " AND VD.NUMVENDEDOR >= '" & TextBox11.Text.Replace("'", "''") & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condiciones = condiciones & " AND VD.NUMVENDEDOR <= '" & TextBox12.Text.Replace("'", "''") & "' "
        End If
    End Sub
    ''' <summary>
    ''' Maps the combo text to columns. The Case strings must match the items added in
    ''' cargarcombobox exactly, or orden stays empty.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        Select Case FlatComboBox3.SelectedItem
            Case "VENDEDOR"
                orden = " VD.NUMVENDEDOR"
            Case "COMPROBANTE,P.DE EXP."
                orden = " NUMSUCURSAL, NUMTIPOCOMPRO, PUNTOEXPEDISION"
        End Select
    End Sub
    ''' <summary>
    ''' Sets the captions and the tooltip at run time, replacing whatever the designer holds.
    ''' </summary>
    Sub Texto()
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha de Validez"
        Label4.Text = "Hasta Fecha de Validez"
        Label6.Text = "Desde Tipo de Comprobante"
        Label5.Text = "Hasta Tipo de Comprobante"
        Label10.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        cmdMostrar.Text = "&Mostrar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe")
    End Sub
    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy from three Format calls. On the fifth day of the third
    ''' month, it returns "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim strDate As String
        strDate = Format(Now, "dd")
        strDate = strDate & "/" & Format(Now, "MM")
        strDate = strDate & "/" & Format(Now, "yyyy")
        Return (strDate)
    End Function
    ''' <summary>
    ''' Limpiar fills the defaults before Configuraciones reads the settings file. That read can
    ''' throw, and when it does, the boxes are already initialised. Focus then goes to the button,
    ''' so the report can be run at once with today's range.
    ''' </summary>
    Private Sub RangoFacturasEmitidasPorVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Me.Configuraciones()
        cmdMostrar.Focus()
    End Sub
    ''' <summary>
    ''' Down arrow cycles TextBox1, TextBox10, TextBox5, TextBox6, TextBox3, TextBox4, TextBox11,
    ''' TextBox12 and wraps back to TextBox1. Up arrow mostly goes back one step. Enter follows the
    ''' same order but ends on cmdMostrar.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves on. '*' (42) runs Buscar_Tabla over SUCURSAL, and a Campo_clave_tablas of 0 is
    ''' treated as no choice and clears the box. Otherwise the key goes in Tag, the branch number
    ''' goes in the box and the description goes in Label19. Zeroing KeyAscii makes the last test
    ''' set Handled, so the '*' is never typed.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label19.Text = ""
            Else
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                ' A description of "0" is treated as not found and shown blank.
                If Label19.Text = "0" Then Label19.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as TextBox10_KeyPress, filling TextBox1 and Label18.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label18.Text = ""
            Else
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                If Label18.Text = "0" Then Label18.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only digits, '/', Backspace (8), Enter (13) and '*' (42) get through, and any other key is
    ''' suppressed. '*' replaces the text with today's date.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Cadena = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        If InStr(Cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Inserts the slash before the pressed digit lands. For example, typing 0,1,0,3 gives
            ' "01/03". Only digits trigger it, so deleting past a slash does not put it back.
            If Char.IsDigit(e.KeyChar) And (TextBox3.Text.Length = 2 Or TextBox3.Text.Length = 5) Then
                TextBox3.AppendText("/")
            End If
            If KeyAscii = 13 Then TextBox4.Focus()
            If KeyAscii = 42 Then
                TextBox3.Text = funFecha()
                Principal.Mensaje("Fecha de hoy cargada como fecha Desde", Nothing)
                ' KeyAscii is still 42 here, so Handled must be set explicitly to keep the '*'
                ' from being typed after the new text.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same filter and slash insertion as TextBox3_KeyPress. Enter moves to the first seller box,
    ''' and '*' loads today as the Hasta date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Cadena = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        If InStr(Cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If Char.IsDigit(e.KeyChar) And (TextBox4.Text.Length = 2 Or TextBox4.Text.Length = 5) Then
                TextBox4.AppendText("/")
            End If
            If KeyAscii = 13 Then TextBox11.Focus()
            If KeyAscii = 42 Then
                TextBox4.Text = funFecha()
                Principal.Mensaje("Fecha de hoy cargada como fecha Hasta", Nothing)
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Voucher type lookup, the same pattern as the branch boxes. It fills TextBox5 with
    ''' NUMTIPOCOMPRO and Label13 with the description.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label13.Text = ""
            Else
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                If Label13.Text = "0" Then Label13.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox5_KeyPress for the Hasta type, filling Label14. Enter moves on to the Desde
    ''' date.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label14.Text = ""
            Else
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then Label14.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Looks the description up by branch number (the NUMSUCURSAL column) rather than by the key
    ''' that the '*' lookup stores.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If Label18.Text = "0" Then Label18.Text = ""
        Else
            Label18.Text = ""
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox10.Text, EmpCodigo)
            If Label19.Text = "0" Then Label19.Text = ""
        Else
            Label19.Text = ""
        End If
        ' Compares numerically when both ends are numbers. For "9" and "10", Val gives 9 > 10 =
        ' False and the range is accepted, whereas a text comparison would rank "9" after "10" and
        ' reject it. Non-numeric text is compared as strings. A rejected range only shows a
        ' message and moves focus, and the texts stay as they are.
        If TextBox1.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox10.Text) Then
                If Val(TextBox1.Text) > Val(TextBox10.Text) Then
                    Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                    TextBox1.Focus()
                End If
            Else
                If TextBox1.Text > TextBox10.Text Then
                    Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                    TextBox1.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim <> "" Then
            If IsDate(TextBox3.Text) = False Then
                Principal.Mensaje("No ha ingresado una fecha correcta", Nothing)
                TextBox3.Focus()
            End If
        End If
        ' Assigning the Date back to Text rewrites the entry in the current culture's short date
        ' format. That rewritten text is what ArmarCondicion and the report later receive. Text
        ' that IsDate rejected makes CDate throw, which lands in the Catch.
        If TextBox3.Text.Trim.Length <> 0 Then
            Try
                TextBox3.Text = CDate(TextBox3.Text)
                If TextBox4.Text.Trim.Length <> 0 Then
                    ' Compared as dates, not as text, so the day-first strings order correctly.
                    If CDate(TextBox4.Text) < CDate(TextBox3.Text) Then
                        Principal.Mensaje("La fecha desde debe ser menor", Nothing)
                        TextBox3.Focus()
                    End If
                End If
            Catch ex As Exception
                Principal.Mensaje("La fecha esta mal escrita", Nothing)
                TextBox3.Focus()
            Finally
            End Try
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            If IsDate(TextBox4.Text) = False Then
                Principal.Mensaje("No ha ingresado una fecha correcta", Nothing)
                TextBox4.Focus()
            End If
        End If
        ' Mirror of TextBox3_Validated: it normalises the Hasta date and checks it against the
        ' Desde date.
        If TextBox4.Text.Trim.Length <> 0 Then
            Try
                TextBox4.Text = CDate(TextBox4.Text)
                If TextBox3.Text.Trim.Length <> 0 Then
                    If CDate(TextBox3.Text) > CDate(TextBox4.Text) Then
                        Principal.Mensaje("La fecha Hasta debe ser mayor", Nothing)
                        TextBox4.Focus()
                    End If
                End If
            Catch ex As Exception
                Principal.Mensaje("La fecha esta mal escrita", Nothing)
                TextBox4.Focus()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the voucher type description from the typed number. An unknown number ("0") or an
    ''' empty box gives a blank label.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
            If Label13.Text = "0" Then Label13.Text = ""
        Else
            Label13.Text = ""
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length > 0 Then
            Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox6.Text, EmpCodigo)
            If Label14.Text = "0" Then Label14.Text = ""
        Else
            Label14.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Each click creates a new viewer and report, so several report windows can be open at once.
    ''' ArmarCondicion and ArmarOrden must run first, because infRangoVendedor receives their
    ''' results through the fields. Branch descriptions come from Label18/Label19, while voucher
    ''' types and sellers are passed as the typed text together with the seller labels.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Ver = New VerInformes
        reporte = New Reportes.infRangoVendedor
        ArmarCondicion()
        ArmarOrden()
        reporte.SetDataSource(SentInformes.infRangoVendedor(Label18.Text, Label19.Text, TextBox5.Text, TextBox6.Text, TextBox11.Text, TextBox12.Text, _
                 Label11.Text, Label12.Text, TextBox3.Text, TextBox4.Text, EmpCodigo, "", condiciones, orden))
        ' Hides the viewer's group tree panel, then shows the viewer maximised and non-modal.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' descripcion_rango gets the box and its label, and whatever string it returns is passed to
    ''' Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox11, Label11, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox12, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Keys not in StringCadena are zeroed before the '*' test. The lookup can therefore run
        ' only if StringCadena contains '*'.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike the branch boxes, a lookup that returns no key leaves the box and label as
            ' they were. A chosen seller takes its number and description straight from the
            ' lookup's results.
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same as TextBox11_KeyPress for the Hasta seller. Enter moves focus to the report button.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Clears before adding so that repeated Limpiar calls do not duplicate the items. These texts
    ''' must stay identical to the Case labels in ArmarOrden.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("VENDEDOR")
        FlatComboBox3.Items.Add("COMPROBANTE,P.DE EXP.")
    End Sub
End Class
End Namespace
