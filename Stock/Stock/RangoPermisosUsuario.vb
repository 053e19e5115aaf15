' Collects a system number and a from/to user-name range, checks the range, builds an SQL
' condition fragment in condiciones and then calls InformeUsuarios. Typing an asterisk in a box
' opens a lookup dialog through Buscar_tabla, which leaves the chosen key in campo_clave_tablas;
' the key handler then uses that key to bind the box and fill its description label. Load styles
' the child controls, clears the inputs, sets captions and reads window state and gradient colours
' from ElriVo.xml. Closing writes the same three settings back to that file. The background is a
' diagonal gradient between the two colour pickers, repainted on resize and on colour change.
Namespace stock
Partial Public Class RangoPermisosUsuario
    Inherits System.Windows.Forms.Form

    Private SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Rebuilt from scratch by ArmarCondicion on each Mostrar click. Every piece it appends starts
    ''' with " AND ", so the text can only follow a condition that is already in place.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Key returned by the last lookup dialog. Limpiar and Buscar_tabla set it to 0, so a cancelled
    ''' dialog leaves 0 for the queries that follow it.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color1 and Color2 are filled only by ColorChanged, and Closing writes whatever they hold
    ''' into the two colour keys.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' The repaint shows the new gradient. The colour names are kept so Closing can save them for
    ''' Configuraciones to read back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ' Caution: PaintEventArgs should not be disposed
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        ' The empty Catch swallows construction failures, for example the exception
        ' LinearGradientBrush raises for a zero-width or zero-height client rectangle when the
        ' form is minimized, so painting is simply skipped.
        Try
            ' ForwardDiagonal runs the blend from the top-left colour to the bottom-right colour
            ' across the whole client area.
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' b stays Nothing when the constructor threw, so the brush is disposed only if it was
            ' actually created.
            If Not (b Is Nothing) Then b.Dispose()
        End Try
    End Sub

    Private Sub RangoPermisosUsuario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A full refresh is needed because the gradient spans the whole client rectangle, and
        ' repainting only the newly exposed strip would leave mismatched bands.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. A missing file, a missing
    ''' configuration/Usuario section, or an add element without key or value throws out of Load. A
    ''' value of "1" maximizes the form, and any other value leaves it Normal.
    ''' </summary>
    Sub Configuraciones()
        Dim exeAssembly As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim exePath As String = exeAssembly.Location
        Dim sInitialDirectory As String = exePath
        ' The settings file is expected next to the executable, not in the working directory.
        sInitialDirectory = IO.Path.GetDirectoryName(exePath)
        Dim file As New System.IO.FileInfo(sInitialDirectory + "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(file.FullName)
        Dim node As Xml.XmlNode
        ' Only children of configuration/Usuario are scanned. Nodes other than add elements are
        ' skipped, and keys other than the three names below are left alone.
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoPermisosUsuario" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoPermisosUsuarioColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoPermisosUsuarioColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub RangoPermisosUsuario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Loads the same file again instead of keeping the document from Configuraciones, so
        ' changes made to it by others in the meantime are kept. Only entries already present are
        ' updated; no add element is created, so a missing key is never saved.
        Dim exeAssembly As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim exePath As String = exeAssembly.Location
        Dim sInitialDirectory As String = exePath
        sInitialDirectory = IO.Path.GetDirectoryName(exePath)
        Dim file As New System.IO.FileInfo(sInitialDirectory + "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(file.FullName)
        Dim node As Xml.XmlNode
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoPermisosUsuario" Then
                    ' Normal and Minimized both count as not maximized and are stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoPermisosUsuarioColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoPermisosUsuarioColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back, including every key this form did not touch.
        doc.Save(file.FullName)
    End Sub

    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fun As New Funcion.Funcion
        ' Each font size is the matching Principal size plus a quarter point, for example TAMANO1
        ' = 8 gives 8.25.
        Dim _TAMANO1 As Single = Principal.TAMANO1 + 0.25
        Dim _TAMANO2 As Single = Principal.TAMANO2 + 0.25
        Dim _TAMANO3 As Single = Principal.TAMANO3 + 0.25
        Dim _TAMANO4 As Single = Principal.TAMANO4 + 0.25
        Dim ctrl As Control
        ' Walks only the direct children of elControl. Load passes Me, and controls nested inside
        ' a GroupBox or panel are not visited.
        For Each ctrl In elControl.Controls

            ' Matching uses the exact runtime type name, so a derived control with another class
            ' name gets no font or colour, though it still gets the Escape handler.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", _TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The colour is built from the red, green and blue parts of a Principal colour.
                ' CType to Byte throws OverflowException if any part is above 255.
                ctrl.ForeColor = Color.FromArgb(CType(fun.ColorRed(Principal.CONCOLOR1), Byte), CType(fun.ColorGreen(Principal.CONCOLOR1), Byte), CType(fun.ColorBlue(Principal.CONCOLOR1), Byte))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", _TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CType(fun.ColorRed(Principal.CONCOLOR2), Byte), CType(fun.ColorGreen(Principal.CONCOLOR2), Byte), CType(fun.ColorBlue(Principal.CONCOLOR2), Byte))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", _TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CType(fun.ColorRed(Principal.CONCOLOR4), Byte), CType(fun.ColorGreen(Principal.CONCOLOR4), Byte), CType(fun.ColorBlue(Principal.CONCOLOR4), Byte))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", _TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CType(fun.ColorRed(Principal.CONCOLOR3), Byte), CType(fun.ColorGreen(Principal.CONCOLOR3), Byte), CType(fun.ColorBlue(Principal.CONCOLOR3), Byte))
            End If
            ' Every visited child gets Salir, whether or not it matched a type above.
            AddHandler ctrl.KeyPress, AddressOf Salir
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is Escape. Closing the form raises Closing, which saves the window state and colours.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" means nothing to show, so callers can pass a helper's return value straight through.
        ' Any other text is shown in the auto-hiding popup.
        If (mensaje_desplegar <> "0") Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the three criteria, their description labels and the lookup key. The data bindings
    ''' added by the asterisk lookups stay in place.
    ''' </summary>
    Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        TextBox1.Focus()
        campo_clave_tablas = 0
    End Sub

    Sub texto()
        Label1.Text = "Sistema"
        Label2.Text = "Desde Usuario"
        Label3.Text = "Hasta Usuario"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        TextBox1.Focus()
    End Sub

    Private Sub RangoPermisosUsuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling comes first and Configuraciones comes last, so the window state and colours from
        ' the file override the designer values. If the file is missing, the earlier steps have
        ' already run when the exception leaves Load.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' condiciones is rebuilt only when the range passes Validaciones, and InformeUsuarios runs
        ' after it has been rebuilt.
        If Validaciones() Then
            ArmarCondicion()
            InformeUsuarios()
        End If
    End Sub

    ''' <summary>
    ''' Example: a system of "3", a from of "ana" and an empty to give " AND S.NUMSISTEMAS =3 AND
    ''' U.DESUSUARIO &gt;= 'ana' ". The aliases S and U must exist in the query that receives this
    ''' text.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If TextBox1.Text.Trim.Length <> 0 Then
            ' Val reads the leading number, so "3x" becomes 3 and "abc" becomes 0.
            condiciones = condiciones & " AND S.NUMSISTEMAS =" & Val(TextBox1.Text)
        End If

        ' The three range branches exclude each other: both bounds, only from, or only to. With
        ' both empty, no user condition is added. Single quotes are doubled so a name such as
        ' O'Neil stays inside the literal.
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND U.DESUSUARIO >= '" & TextBox2.Text.Trim.Replace("'", "''") & "'" & " AND U.DESUSUARIO <= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND U.DESUSUARIO >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND U.DESUSUARIO <= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
    End Sub

    ''' <summary>
    ''' Checks only when both bounds are filled. A single bound, or none, always passes.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            ' Two non-numeric bounds are compared as strings, so from "b" and to "a" is rejected.
            If Not IsNumeric(TextBox2.Text) And Not IsNumeric(TextBox3.Text) Then
                If TextBox2.Text > TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox3.Focus()
                    Return False
                End If
            Else
                ' If either bound is numeric, Val is compared instead. From "10" and to "9" is
                ' rejected here, although as strings "10" sorts before "9". Mixed input such as
                ' "5" and "abc" compares 5 with 0 and is rejected.
                If Val(TextBox2.Text) > Val(TextBox3.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox3.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim Textoppal As New BuscarCodigo()
        Dim Fx As New Funcion.Funcion
        ' Reset before the dialog so that cancelling leaves 0, not the previous pick.
        campo_clave_tablas = 0
        ' The table and column names are stored in Principal's fields before BuscarCodigo is
        ' shown.
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        Textoppal.Text = nombre_tabla
        Textoppal.ShowDialog()
        If Textoppal.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim Result As parametros = Textoppal.ResultadoBusqueda
            ' CodBuscar is copied only on OK.
            campo_clave_tablas = Result.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        Textoppal.Dispose()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter (13) moves focus to the next criterion.
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        ' An asterisk (42) opens the system lookup, rebinds the box to the NUMCODIGO column of the
        ' first table the helper returns, and fills Label4 with the description.
        If KeyAscii = 42 Then
            Dim ds1 As New DataSet
            Buscar_tabla("SISTEMAS", "RTRIM(DESSISTEMAS)", "CODSISTEMAS", "NUMSISTEMAS", 2)
            TextBox1.DataBindings.Clear()
            ds1.Dispose()
            ds1.Clear()
            ds1 = sentFuncion.DsRecorrerTabla("NUMSISTEMAS", "SISTEMAS", "CODSISTEMAS", campo_clave_tablas, Principal.EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", ds1, "Table.NUMCODIGO"))
            Label4.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSISTEMAS)", "SISTEMAS", "CODSISTEMAS", campo_clave_tablas, Principal.EmpCodigo)
            ' A description of "0" is shown as blank.
            If Label4.Text = "0" Then
                Label4.Text = ""
            End If
            ' Marks the key as handled so the asterisk itself is not typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds1 As New DataSet
            ' For users the DESUSUARIO column is passed as the code column, so the box receives
            ' the user name. That matches the name comparison in ArmarCondicion.
            Buscar_tabla("USUARIO", "RTRIM(DESUSUARIO)", "CODUSUARIO", "DESUSUARIO", 2)
            TextBox2.DataBindings.Clear()
            ds1.Dispose()
            ds1.Clear()
            ds1 = sentFuncion.DsRecorrerTabla("DESUSUARIO", "USUARIO", "CODUSUARIO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds1, "Table.NUMCODIGO"))
            Label5.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESUSUARIO)", "USUARIO", "CODUSUARIO", campo_clave_tablas, Principal.EmpCodigo)
            If Label5.Text = "0" Then
                Label5.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter on the last bound moves focus to the Mostrar button.
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds1 As New DataSet
            Buscar_tabla("USUARIO", "RTRIM(DESUSUARIO)", "CODUSUARIO", "DESUSUARIO", 2)
            TextBox3.DataBindings.Clear()
            ds1.Dispose()
            ds1.Clear()
            ds1 = sentFuncion.DsRecorrerTabla("DESUSUARIO", "USUARIO", "CODUSUARIO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", ds1, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESUSUARIO)", "USUARIO", "CODUSUARIO", campo_clave_tablas, Principal.EmpCodigo)
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down cycle through the three boxes and wrap around at each end.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Refreshes the description label for the value typed or picked. Any non-"0" result
        ' becomes a popup.
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label4, "NUMSISTEMAS", "SISTEMAS", "RTRIM(DESSISTEMAS)", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label5, "DESUSUARIO", "USUARIO", "RTRIM(DESUSUARIO)", Principal.EmpCodigo))
        ' The range is rechecked after leaving either bound, so an inverted range is reported
        ' before Mostrar is pressed.
        Mensaje(sentFuncion.validacion_rango_informe(TextBox2, TextBox3))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label6, "DESUSUARIO", "USUARIO", "RTRIM(DESUSUARIO)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox2, TextBox3))
    End Sub
End Class
End Namespace
