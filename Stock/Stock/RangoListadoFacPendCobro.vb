' Collects from/to criteria for a Crystal Reports listing of invoices and shows the result in a
' viewer window. The user fills pairs of boxes for clients, zones, cities, client types, price
' lists, sellers, collectors and client rubros, plus two dates. Enter or the arrow keys move
' between boxes, and '*' opens a lookup that fills a box, its Tag and a description label. Mostrar
' runs Validaciones, then ArmarCondicion, which writes the SQL fragments held in condicion and
' condicionf, then infRangoFacPendientes, which passes those fragments and the description labels
' to an informe method. Window state and the two gradient colours are read from ElriVo.xml on Load
' and written back on Closing.
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class RangoListadoFacPendCobro

    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' Passed as the tipo argument of each of the three informe calls in infRangoFacPendientes.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' SQL filter fragments that ArmarCondicion rebuilds on each Mostrar click. Every clause begins
    ''' with AND, so the text only forms valid SQL when appended after an existing condition.
    ''' condicion filters on FC.FECHAVCTO and feeds two of the three report variants; condicionf
    ''' filters on V.FECHAVENTA and feeds the third.
    ''' </summary>
    Dim condicion, condicionf As String
    ''' <summary>
    ''' Sort clause passed to the informe methods. infRangoFacPendientes sets it to an empty string
    ''' just before each call, so this form never requests an ordering.
    ''' </summary>
    Dim orden As String

    ''' <summary>
    ''' Friend, so other code in the assembly can set it before Mostrar is pressed. It is passed
    ''' unchanged as the last argument of each informe call and has no other effect in this form.
    ''' </summary>
    Friend SinAgrupacionesYOrdenadoPorNumVentaAPedidoDeLorbevo As Boolean = False

#Region "Propiedades"

    ''' <summary>
    ''' Colour names written back to ElriVo.xml on close. They are filled after loading and from ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#End Region

#Region "Formulario"
    ''' <summary>
    ''' Handles only BottomRightColor. Refresh repaints the gradient with the new colour, and both
    ''' names are captured so _Closing saves them in the form Configuraciones reads back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background painting with a diagonal gradient over the whole client
    ''' area, running from TopLeftColor in the top-left corner to BottomRightColor in the
    ''' bottom-right. MyBase.OnPaintBackground is not called, so the form's BackColor is never
    ''' painted underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush = Nothing
        Try
            ' Any drawing failure is swallowed so painting never raises. For example, a zero-sized
            ' client area while the form is minimized makes the gradient brush constructor throw,
            ' and that paint pass simply draws nothing.
            Try
                brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            Catch ex As Exception
            End Try
        Finally
            ' The brush wraps a GDI+ resource, so it is disposed on every path. The Nothing test
            ' covers the case where construction itself failed.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient depends on the client size, so a resize forces a full repaint. Without it only
    ''' the newly exposed strips would be redrawn, leaving seams between old and new gradient.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the saved window state and colours from ElriVo.xml in the folder of the executing
    ''' assembly. XmlDocument.Load raises if the file is missing or malformed, and nothing here
    ''' catches it.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is located next to the executing assembly, not in the working
        ' directory. Location gives the full file path, and GetDirectoryName strips the file name
        ' from it.
        Dim Exe As System.Reflection.Assembly
        Dim strPath As String
        Exe = System.Reflection.Assembly.GetExecutingAssembly
        strPath = Exe.Location
        Dim path As String = strPath
        path = System.IO.Path.GetDirectoryName(strPath)
        Dim tibmp As System.IO.FileInfo
        tibmp = New System.IO.FileInfo(path & "\" & "ElriVo.xml")
        Dim xmlh As New System.Xml.XmlDocument
        xmlh.Load(tibmp.FullName)
        ' If configuration or Usuario is missing, the indexer yields Nothing and the loop throws.
        ' Each add element must carry both key and value attributes, because GetNamedItem returns
        ' Nothing for an absent attribute and reading .Value then raises.
        For Each child As System.Xml.XmlNode In xmlh("configuration")("Usuario")
            If child.Name = "add" Then
                ' The entry keyed by the form's Name holds the window state. "1" maximizes, and
                ' any other value, including "0", gives Normal. If no such entry exists, the
                ' designer's WindowState stays.
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Keys are the form name plus "Color1" or "Color2". Funcion.AColor turns the
                ' stored name, or the hex ARGB that Name gives for a custom colour, back into a colour.
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        ' Set after the loop so both fields hold the colours in effect even if ColorChanged never
        ' fires. _Closing writes these fields back, so they must be filled before the form can
        ' close.
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It reloads ElriVo.xml, updates only the add entries whose keys
    ''' equal Name, Name+"Color1" and Name+"Color2", and saves the whole file in place. Entries that
    ''' are absent are not created, so a form with no keys in the file never has its settings
    ''' stored. A missing, malformed or unwritable file raises here while the form is closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Exe As System.Reflection.Assembly
        Dim strPath As String
        Exe = System.Reflection.Assembly.GetExecutingAssembly
        strPath = Exe.Location
        Dim path As String = strPath
        path = System.IO.Path.GetDirectoryName(strPath)
        Dim tibmp As System.IO.FileInfo
        tibmp = New System.IO.FileInfo(path & "\" & "ElriVo.xml")
        Dim xmlh As New System.Xml.XmlDocument
        xmlh.Load(tibmp.FullName)
        For Each child As System.Xml.XmlNode In xmlh("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as "1". Minimized and Normal are both stored as
                    ' "0", so a form closed while minimized reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        child.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        child.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    child.Attributes.GetNamedItem("value").Value = Color1
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    child.Attributes.GetNamedItem("value").Value = Color2

                End If


            End If
        Next
        xmlh.Save(tibmp.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form when Escape (character 27) arrives. It is wired to the form's own KeyPress
    ''' by AddHandler in Texto, not by a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every range box and its description label to empty, both dates to today and the radio
    ''' buttons to their defaults, then puts focus on TextBox8. The Tag values stored by '*' lookups
    ''' are not cleared.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        TextBox4.Text = ""
        TextBox3.Text = ""
        Label8.Text = ""
        Label7.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label13.Text = ""
        Label12.Text = ""
        TextBox8.Text = ""
        TextBox7.Text = ""
        Label19.Text = ""
        Label18.Text = ""
        TextBox10.Text = ""
        TextBox9.Text = ""
        Label21.Text = ""
        Label24.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label27.Text = ""
        Label28.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label29.Text = ""
        Label30.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        ' infRangoFacPendientes tests only RadioButton1 and RadioButton2, and takes its first
        ' branch when both are unchecked.
        Me.RadioButton3.Checked = True
        ' ResetText drops any partial input first. Both dates are then set to today's short date,
        ' so both ends of the date range start on the same day.
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        Me.FlatRadioButton9.Checked = True
        Me.FlatRadioButton4.Checked = True
        Me.FlatRadioButton12.Checked = True
        Me.TextBox8.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips in code and creates the two empty ZONA tables. It also attaches
    ''' Salir to KeyPress, so running it twice on one instance would make Escape call Close twice.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")
        Label17.Text = "Desde Zona"
        Label15.Text = "Hasta Zona"
        Label5.Text = "Desde Fecha"
        Label23.Text = "Hasta Fecha"
        Label34.Text = "Desde Zona Impositiva"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub

    ''' <summary>
    ''' Order matters. Texto wires Salir and sets captions, Limpiar sets the default criteria, and
    ''' AsignarEventos(Me) runs on the prepared controls. Configuraciones runs last, so the saved
    ''' window state and colours override the designer values and Color1/Color2 are filled before
    ''' any close.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()

        Limpiar()

        AsignarEventos(Me)

        Configuraciones()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before infRangoFacPendientes, because the latter reads the condicion
    ''' and condicionf fields rather than taking them as arguments. A False from Validaciones stops
    ''' both.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoFacPendientes()
        End If
    End Sub

#End Region

#Region "Textbox"

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub

    ''' <summary>
    ''' Keystroke filter shared by every range box below. A character not found in
    ''' Principal.StringCadena is dropped by zeroing KeyAscii and setting e.Handled. Enter (13)
    ''' moves focus, here to TextBox2, but only if StringCadena contains it. The '*' (42) test comes
    ''' after the filter, so the lookup opens only when '*' is also in StringCadena, and the '*'
    ''' itself is always swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' A nonzero Campo_clave_tablas means a row was picked. Its key goes into Tag and its
            ' number into Text, and the full name is fetched again from CLIENTES by key for
            ' Label6. On zero, the box keeps its previous Text and Tag.
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox1.Text = MdBuscador.Campo_numero_tablas
                Me.Label6.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper client box. Enter moves to TextBox13, the first zone box, and a lookup fills Label10
    ''' with the client's full name.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox13.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
                Me.Label10.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Zone range start. Unlike the client boxes, its label takes Campo_descripcion_tablas straight
    ''' from the lookup, with no second query.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox14.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox13.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox13.Text = MdBuscador.Campo_numero_tablas
                Me.Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Zone range end. Enter moves on to TextBox15, the first city box.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox14.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox14.Text = MdBuscador.Campo_numero_tablas
                Me.Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' First city box. Enter jumps straight to cmdMostrar, so TextBox16 and the boxes after it are
    ''' reached by Tab, the mouse or Up from TextBox4.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox15.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox15.Text = MdBuscador.Campo_numero_tablas
                Me.Label31.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Second city box. Enter starts the chain TextBox4, TextBox3, TextBox11, TextBox12, TextBox6,
    ''' TextBox5, TextBox8, TextBox7.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox16.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox16.Text = MdBuscador.Campo_numero_tablas
                Me.Label32.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Client-type range start, looked up in TIPOCLIENTE. Its description in Label8 is passed to
    ''' the report.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox4.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox4.Text = MdBuscador.Campo_numero_tablas
                Me.Label8.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Client-type range end. Enter moves to the price-list boxes.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox3.Text = MdBuscador.Campo_numero_tablas
                Me.Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Price-list range start, looked up in TIPOLISTA. The description lands in Label27, which
    ''' infRangoFacPendientes passes to the report.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox11.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox11.Text = MdBuscador.Campo_numero_tablas
                Me.Label27.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Price-list range end. Enter moves to the seller boxes.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox12.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox12.Text = MdBuscador.Campo_numero_tablas
                Me.Label28.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Seller range start, looked up in VENDEDOR.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox6.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox6.Text = MdBuscador.Campo_numero_tablas
                Me.Label13.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Seller range end. Enter wraps back to TextBox8, the collector box that Limpiar focuses.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                Me.Label12.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Collector range start. Besides feeding Label19 to the report, its Text is the lower bound of
    ''' the CO.NUMCOBRADOR filter built in ArmarCondicion, so a lookup here changes the query
    ''' directly.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox8.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox8.Text = MdBuscador.Campo_numero_tablas
                Me.Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Collector range end, the upper bound of CO.NUMCOBRADOR. Enter moves to TextBox15.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox7.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox7.Text = MdBuscador.Campo_numero_tablas
                Me.Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' No character filter applies to the dates. '*' shows the control's own Mensaje text instead
    ''' of opening a lookup, and Enter moves on to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Me.Fecha2.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' Enter from the end date returns focus to TextBox8.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Me.TextBox8.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Up and Down follow their own order, which does not always mirror the Enter chain. For
    ''' example, Up from TextBox1 goes to Fecha2, and Up from TextBox15 goes to TextBox7.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the first city box goes to cmdMostrar, matching its Enter behaviour.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.cmdMostrar.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the collector start goes to Fecha2, placing the dates just before the collectors in
    ''' arrow order.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from Fecha1 goes back to TextBox15.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the box, funcion.descripcion_rango receives the box, its label, the number
    ''' column, the table, the description expression and EmpCodigo, and Mensaje shows whatever text
    ''' it returns. The same pattern repeats for every range box below, each with its own table.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo))
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The date control keeps its own check result in Mensaje, and that text is shown when focus
    ''' leaves.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Me.Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Only the client range is checked, and only when both boxes have text. The test compares
    ''' strings, so it follows character order, not numeric value. From "2" and To "10" gives "10"
    ''' &lt; "2" as true, so the run stops with the message and focus on TextBox2.
    ''' </summary>
    Public Function Validaciones() As Boolean
        Dim conf As Boolean = True
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                conf = False
            End If
        End If
        Return conf
    End Function

    ''' <summary>
    ''' Rebuilds both fragments from scratch on every call. For a range, both ends give a &gt;= and
    ''' &lt;= pair, one end gives a single bound, and neither gives nothing. Text values have single
    ''' quotes doubled before being embedded as string literals, so a collector number O'B becomes
    ''' 'O''B'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionf = ""
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR >= '" & Replace(TextBox8.Text, "'", "''") & "' AND CO.NUMCOBRADOR <= '" & Replace(TextBox7.Text, "'", "''") & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR >= '" & Replace(TextBox8.Text, "'", "''") & "'"
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR <= '" & Replace(TextBox7.Text, "'", "''") & "' "
        End If
        ' The FechaCadena strings are embedded with 00:00:00 on the start and 23:59:59 on the end,
        ' so both ends are inclusive whole days. The strings must be in a form the server's CAST
        ' to DATETIME accepts.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND FC.FECHAVCTO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CAST(FC.FECHAVCTO AS DATETIME) <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND FC.FECHAVCTO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND FC.FECHAVCTO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        ' FlatRadioButton10 adds V.HORARIO = 1 and FlatRadioButton11 adds V.HORARIO = 2. With
        ' neither checked, no HORARIO clause is written.
        If Me.FlatRadioButton10.Checked Then
            condicion = condicion & "AND V.HORARIO = 1 "
        End If
        If Me.FlatRadioButton11.Checked Then
            condicion = condicion & "AND V.HORARIO = 2 "
        End If

        ' condicionf repeats the collector and HORARIO clauses exactly, but filters the date range
        ' on V.FECHAVENTA instead of FC.FECHAVCTO.
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            condicionf = condicionf & "AND CO.NUMCOBRADOR >= '" & Replace(TextBox8.Text, "'", "''") & "' AND CO.NUMCOBRADOR <= '" & Replace(TextBox7.Text, "'", "''") & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then
            condicionf = condicionf & "AND CO.NUMCOBRADOR >= '" & Replace(TextBox8.Text, "'", "''") & "'"
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then
            condicionf = condicionf & "AND CO.NUMCOBRADOR <= '" & Replace(TextBox7.Text, "'", "''") & "' "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionf = condicionf & "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CAST(V.FECHAVENTA AS DATETIME) <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionf = condicionf & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionf = condicionf & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Me.FlatRadioButton10.Checked Then
            condicionf = condicionf & "AND V.HORARIO = 1 "
        End If
        If Me.FlatRadioButton11.Checked Then
            condicionf = condicionf & "AND V.HORARIO = 2 "
        End If
    End Sub

    ''' <summary>
    ''' Picks one of three reports. With RadioButton1 and RadioButton2 both unchecked, as after
    ''' Limpiar, the base listing runs on condicion. RadioButton2 selects the FechaRes variant, also
    ''' on condicion, and otherwise the Fecha variant runs on condicionf. Each call gets the
    ''' description labels, not codes or Tags, in pairs: client, seller, collector, client type,
    ''' dates, zone, rubro and price list. Then come fixed zeros, the fragment, orden, tipo and the
    ''' Friend flag.
    ''' </summary>
    Private Sub infRangoFacPendientes()
        ' A new VerInformes is created on every run, so each click opens a separate viewer window,
        ' and earlier ones stay open.
        Ver = New VerInformes
        If Me.RadioButton1.Checked = False And Me.RadioButton2.Checked = False Then
            reporte = New Reportes.infListadoFacPendCobro
            orden = ""

            reporte.SetDataSource(informe.infListadoFacPendCobro(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, _
                                                         Label18.Text, Label8.Text, Label7.Text, Me.Fecha1.FechaCadena, _
                                                         Me.Fecha2.FechaCadena, Label29.Text, Label30.Text, Me.Label24.Text, Me.Label21.Text, Me.Label27.Text, Me.Label28.Text, 0, condicion, orden, 0, tipo, SinAgrupacionesYOrdenadoPorNumVentaAPedidoDeLorbevo))
            ' The group tree is hidden and the viewer maximized. Show is modeless, so the criteria
            ' form stays usable while the report is displayed.
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        ElseIf Me.RadioButton2.Checked = True Then
            reporte = New Reportes.InfListadoFacPendCobroFechaRes
            orden = ""
            reporte.SetDataSource(informe.infListadoFacPendCobroFechaRes(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, _
                                                         Label18.Text, Label8.Text, Label7.Text, Me.Fecha1.FechaCadena, _
                                                         Me.Fecha2.FechaCadena, Label29.Text, Label30.Text, Me.Label24.Text, Me.Label21.Text, Me.Label27.Text, Me.Label28.Text, 0, condicion, orden, 0, tipo, SinAgrupacionesYOrdenadoPorNumVentaAPedidoDeLorbevo))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        Else
            ' The only branch that uses condicionf, so its rows are chosen by sale date rather
            ' than due date.
            reporte = New Reportes.InfListadoFacPendCobroFecha
            orden = ""
            reporte.SetDataSource(informe.infListadoFacPendCobroFecha(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, _
                                                          Label18.Text, Label8.Text, Label7.Text, Me.Fecha1.FechaCadena, _
                                                          Me.Fecha2.FechaCadena, Label29.Text, Label30.Text, Me.Label24.Text, Me.Label21.Text, Me.Label27.Text, Me.Label28.Text, 0, condicionf, orden, 0, tipo, SinAgrupacionesYOrdenadoPorNumVentaAPedidoDeLorbevo))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If

    End Sub

    ''' <summary>
    ''' Rubro boxes follow the same pattern as the other ranges, with RUBROCLIENTE as the table.
    ''' Their labels, Label24 and Label21, reach the report.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Rubro range start. Enter goes straight to cmdMostrar, so TextBox9 is reached by Down from
    ''' here, by Tab or by the mouse.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox10.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox10.Text = MdBuscador.Campo_numero_tablas
                Me.Label24.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Rubro range end. Enter moves to Fecha1.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
                Me.Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox10 returns to TextBox7, which places the rubro boxes after the collectors in
    ''' arrow order.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Selects the existing text when any of these four boxes gets focus, so typing replaces the
    ''' value instead of appending to it. An empty box is left alone.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus, TextBox8.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus
        Dim cTextBox As TextBox
        cTextBox = CType(sender, TextBox)
        If cTextBox.Text.Length > 0 Then
            cTextBox.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Steps through a date typed as two day digits, two month digits and four year digits, with
    ''' separators at positions 2 and 5. When the caret reaches 2, the month part at 3–4 is
    ''' selected; at 5, the year part at 6–9. sender is late-bound, so SelectionStart and Select are
    ''' resolved at run time. pos, declared String, is converted for the comparison with 2 and 5.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim pos As String
        pos = sender.SelectionStart
        Select Case pos
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    ''' <summary>
    ''' Focus selects the day part, the first two characters, so typing replaces it and
    ''' Fecha_TextChanged then moves on to the month.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        sender.Select(0, 2)
    End Sub

#End Region

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
End Namespace
