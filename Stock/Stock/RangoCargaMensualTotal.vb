' Collects optional from/to ranges and a date range, then builds and shows a report. The ranges
' cover clients, zones, customer types, price lists, collection branches, collectors, customer
' rubros and cities. Clicking Mostrar runs Validaciones, has ArmarCondicion turn the city, date
' and branch ranges into an SQL fragment, and passes that, a sort list, a grouping code and the
' range description labels to informe.infControlCargaMensual for a Crystal viewer. Each range box
' filters keys through StringCadena, opens a Buscar_Tabla lookup on '*' and fills its label, while
' Enter and the arrow keys move focus along fixed chains. Window state and the two gradient
' colours persist in ElriVo.xml: Configuraciones reads them at Load, _Closing writes them back,
' and Color1/Color2 hold the colour names in between. Option Strict Off is required because the
' date handlers call SelectionStart and Select late-bound on an Object sender.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Xml
Namespace Stock
Partial Public Class RangoCargaMensualTotal
    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    ''' <summary>
    ''' tipo, condicion and orden carry the grouping code, SQL filter and sort list from
    ''' ArmarCondicion and the radio-button reading into the data call. As fields they survive from
    ''' one click to the next until overwritten.
    ''' </summary>
    Dim dtZona As DataTable, DtZona2 As DataTable, newRow1 As DataRow, i As Integer, tipo As Integer, condicion As String, orden As String
    ''' <summary>
    ''' Colour names as Color.Name gives them. They are set at the end of Configuraciones and by
    ''' ColorChanged, and _Closing writes them into ElriVo.xml.
    ''' </summary>
    Dim Color1 As String, Color2 As String

    ''' <summary>
    ''' Only BottomRightColor is wired here, so after load Color1 and Color2 are captured together
    ''' only when that picker changes. _Closing writes whatever these two fields hold.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        Me.Refresh() ' make sure the whole background is repainted
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' so the pickers' colours become the form background; the base background painting is not
    ''' called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim GradBrush As Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' window is minimised. The empty Catch then skips painting, and GradBrush stays
            ' Nothing, which is why the Finally tests it before Dispose.
            GradBrush = New  _
            System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(GradBrush, Me.ClientRectangle)
        Catch
            ' OK
        Finally
            If Not GradBrush Is Nothing Then GradBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient at the new size because the brush spans ClientRectangle. Focus
    ''' is sent back to Fecha1 on every resize.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
        Fecha1.Focus()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the running assembly. Under configuration/Usuario it looks for
    ''' "add" entries whose key is the form name, the form name plus "Color1" or the form name plus
    ''' "Color2". A missing file or missing section throws here, during Load.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up beside the executing assembly, not in the working
        ' directory; Dir2 ends up holding only that folder.
        Dim Dir As String = System.Reflection.Assembly.GetExecutingAssembly.Location 'carpeta+nombre y extension 
        Dim Dir2 As String
        Dir2 = Dir 'carpeta+nombre 
        Dir2 = System.IO.Path.GetDirectoryName(Dir) 'carpeta 
        Dim miFichero As New IO.FileInfo(Dir2 & "\ElriVo.xml")
        Dim myXmlDoc As New XmlDocument
        myXmlDoc.Load(miFichero.FullName)
        Dim nodo As XmlNode

        ' Every child of Usuario is tested against all three keys. Children that are not add
        ' elements, such as XML comments, are passed over by the Name test.
        For Each nodo In myXmlDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text 1 maximises; any other stored value, including 0, gives
                    ' the normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Colours are stored as Color.Name: a known colour name, or the hex ARGB
                    ' value for other colours. Funcion.AColor reads both back.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        ' Captured after the loop so that, if the pickers are never touched, _Closing writes back
        ' exactly the colours just loaded, or the pickers' initial colours when the file has no
        ' Color keys for this form.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Writes the current window state and the Color1/Color2 names back into ElriVo.xml. Only add
    ''' nodes that already exist are changed; missing keys are never created, so a form with no
    ''' entries in the file saves nothing. The file is reloaded from disk here, so its other entries
    ''' are written back as they are at close time.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Dir As String = System.Reflection.Assembly.GetExecutingAssembly.Location 'carpeta+nombre y extension 
        Dim Dir2 As String
        Dir2 = Dir 'carpeta+nombre 
        Dir2 = System.IO.Path.GetDirectoryName(Dir) 'carpeta 
        Dim miFichero As New IO.FileInfo(Dir2 & "\ElriVo.xml")
        Dim myXmlDoc As New XmlDocument
        myXmlDoc.Load(miFichero.FullName)
        Dim nodo As XmlNode

        For Each nodo In myXmlDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimised counts as not maximised and is stored as 0.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        'GUARDO EL XML
        myXmlDoc.Save(miFichero.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form when Esc (character 27) arrives. It is attached to the form's KeyPress in
    ''' Texto rather than through Handles, so it takes effect only after Texto has run.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short
        Keyascii = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then 'ESC
            Me.Close()	'APAGO EL FORMULARIO
        End If
    End Sub
    ''' <summary>
    ''' Empties every range box and its description label, so the report gets blank from/to
    ''' descriptions for ranges the user leaves open.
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
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' After ResetText, both dates are set to today in the current culture's short date format,
        ' so a cleared form starts with a one-day range.
        Fecha1.Text = Now().ToShortDateString
        Fecha2.Text = Now().ToShortDateString
        Fecha1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips and hooks Salir. It is called once from _Load; each further call
    ''' would attach another Salir handler.
    ''' </summary>
    Private Sub Texto()

        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")
        Label11.Text = "Desde Rendidor"
        Label9.Text = "Hasta Rendidor"
        Label5.Text = " Desde Fecha"
        Label23.Text = "Hasta Fecha"
        Label34.Text = "Desde Zona Impositiva"
        Label33.Text = "Hasta Zona Impositiva"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs after the other setup steps, so the saved window state and colours
    ''' replace the designer values and Color1/Color2 then hold the loaded names. An exception from
    ''' it, such as a missing ElriVo.xml, ends Load before the final Fecha1.Focus.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()

        Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before infRangoCargaMensualTotal, because the report call reads the
    ''' condicion field; without it the filter from the previous click would be sent.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infRangoCargaMensualTotal()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Pattern shared by the range boxes. A character not in StringCadena is swallowed, Enter moves
    ''' focus to the next box, and '*' (42) opens Buscar_Tabla for the box's table. The lookup
    ''' leaves its choice in Campo_clave_tablas and Campo_numero_tablas, and a non-zero key counts
    ''' as a choice: the key goes to Tag and the visible number to Text. Keyascii = 0 marks the key
    ''' consumed, which sets Handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        ' The filter runs first and zeroes anything outside StringCadena, so Enter and '*' work
        ' only if StringCadena contains them; without '*' in it, the lookup branch is never
        ' reached.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox2.Focus()
        End If

        If Keyascii = 42 Then
            ' Unlike the other lookups, the client search passes extra column and caption pairs.
            ' The label is filled by Descripcion_Tabla with the trimmed surname plus name for the
            ' chosen CODCLIENTE and EmpCodigo, not from Campo_descripcion_tablas.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            ' The '*' never reaches the box, whether or not a row was chosen.
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the client Hasta box jumps straight to cmdMostrar, although the Down arrow leads on
    ''' to the zone boxes.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            cmdMostrar.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Zone range; the label takes the lookup's description directly, and the report receives
    ''' Label29/Label30 as the zone texts.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox14.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes on to TextBox15, so the zone pair flows into the city pair.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox15.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' City range; ArmarCondicion turns TextBox15 and TextBox16 into CU.NUMCIUDAD bounds.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox16.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to cmdMostrar, making the city Hasta box the last stop before the report.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            cmdMostrar.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Customer type range; it reaches the report only as the Label8/Label7 texts, not as an SQL
    ''' bound.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox3.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter continues the type and list chain into TextBox11.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox11.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Price list range; like the type range, it is passed to the report only through
    ''' Label27/Label28.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then

            TextBox12.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the list pair for TextBox6, the branch range.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox6.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Collection branch range; ArmarCondicion filters SCO.NUMSUCURSALCOB with TextBox6 as from and
    ''' TextBox5 as to.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox5.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter jumps to TextBox15, the city range, which matches the Down arrow from this box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox15.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Collector range; it reaches the report only as Label19/Label18.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox7.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter and Down both lead from the collector Hasta box to TextBox15.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox15.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date boxes bypass the StringCadena filter. Enter moves on, and '*' shows the control's own
    ''' Mensaje text. Handled is never set here, so every key, '*' included, still reaches the date
    ''' control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            Fecha2.Focus()
        End If

        If Keyascii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
            Keyascii = 0
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox6.Focus()
        End If

        If Keyascii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
            Keyascii = 0
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk fixed chains and set Handled so the box does not act on the arrow itself.
    ''' The chains are not strict reverses of each other; for example, Up from TextBox1 goes to
    ''' Fecha2, but Down from Fecha2 goes to TextBox6.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox5, not TextBox14, so from the city box the arrows follow the branch chain
    ''' rather than the zone pair.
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

    ''' <summary>
    ''' Up from the first type box leaves for TextBox16. Down runs through TextBox4, TextBox3,
    ''' TextBox11 and TextBox12 into TextBox6.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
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
                TextBox6.Focus()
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
    ''' The collector pair is entered from Fecha1 by Up, and its Down leads into the city range.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down closes the loop Fecha1, Fecha2, TextBox6, TextBox5, TextBox15, TextBox16 and back to
    ''' Fecha1; Up from Fecha1 goes to TextBox16.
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
    ''' Once a range box validates, funcion.descripcion_rango receives the box, its description
    ''' label, the number column, the table, the description expression and EmpCodigo, and whatever
    ''' text it returns goes to Mensaje. Each box uses the same label and table as its KeyPress
    ''' lookup.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Dates report through the control's own Mensaje property rather than a table lookup.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Checks only the client range, and only when both ends are filled; the two ends are compared
    ''' as strings, not as numbers. On failure it shows the message, puts focus on the Hasta box and
    ''' returns False, so no report is built.
    ''' </summary>
    Function Validaciones() As Boolean

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Rebuilds condicion from scratch as a chain of fragments, each beginning with AND, for three
    ''' ranges only: city (CU.NUMCIUDAD), sale date (V.FECHAVENTA) and collection branch
    ''' (SCO.NUMSUCURSALCOB). Each range adds both bounds, one bound, or nothing when both ends are
    ''' empty. Single quotes in the input are doubled, so a'b becomes 'a''b' inside the literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' Example: city from 3 to 7 adds AND CU.NUMCIUDAD >= '3' AND CU.NUMCIUDAD <= '7' ,
        ' comparing the codes as quoted strings in SQL.
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD >= '" & Replace(TextBox15.Text, "'", "''") & "' AND CU.NUMCIUDAD <= '" & Replace(TextBox16.Text, "'", "''") & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD >= '" & Replace(TextBox15.Text, "'", "''") & "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND CU.NUMCIUDAD <= '" & Replace(TextBox16.Text, "'", "''") & "' "
        End If
        ' The from date gets 00:00:00 and the to date 23:59:59, so a sale at any time on the last
        ' day is included. The FechaCadena text is placed inside CAST(... AS DATETIME), so how SQL
        ' Server reads it depends on the server's date settings.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA  >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & " 00:00:00 ' AS DATETIME) AND CAST(V.FECHAVENTA AS DATETIME) <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & " 23:59:59 ' AS DATETIME) "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB >= '" & Replace(TextBox6.Text, "'", "''") & "' AND SCO.NUMSUCURSALCOB <= '" & Replace(TextBox5.Text, "'", "''") & "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB >= '" & Replace(TextBox6.Text, "'", "''") & "'"
        End If
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND SCO.NUMSUCURSALCOB <= '" & Replace(TextBox5.Text, "'", "''") & "' "
        End If

    End Sub
    ''' <summary>
    ''' Maps the radio buttons to a grouping code and a sort list. FlatRadioButton1 gives tipo 0
    ''' with no grouping column; buttons 2, 3, 7, 8 and 9 give tipo 1 to 5 and put NUMVENDEDOR,
    ''' NUMZONA, NUMRUBROCLIENTE, NUMTIPOCLIENTE or NUMCIUDAD first. If several are checked, the
    ''' last test wins; if none are, tipo keeps its earlier value.
    ''' </summary>
    Private Sub infRangoCargaMensualTotal()
        ' A new VerInformes is created on each call, so every Mostrar opens another maximised
        ' viewer window.
        Ver = New VerInformes
        reporte = New Reportes.infControlCargaMensTotal
        orden = ""
        If FlatRadioButton1.Checked = True Then
            tipo = 0
        End If
        If FlatRadioButton2.Checked = True Then
            orden = "NUMVENDEDOR"
            tipo = 1
        End If
        If FlatRadioButton3.Checked = True Then
            orden = "NUMZONA"
            tipo = 2
        End If
        If FlatRadioButton7.Checked = True Then
            orden = "NUMRUBROCLIENTE"
            tipo = 3
        End If
        If FlatRadioButton8.Checked = True Then
            orden = "NUMTIPOCLIENTE"
            tipo = 4
        End If
        If FlatRadioButton9.Checked = True Then
            orden = "NUMCIUDAD"
            tipo = 5
        End If
        ' Example: FlatRadioButton3 with FlatRadioButton5 gives orden NUMZONA, NOMBRE and tipo 2.
        ' FlatRadioButton1 with neither 4 nor 5 checked gives just DESCLIENTE.
        If orden <> "" Then
            orden = orden + ", "
        End If
        If FlatRadioButton4.Checked = True Then
            orden = orden + "ORDENCLIENTE"
        ElseIf FlatRadioButton5.Checked = True Then
            orden = orden + "NOMBRE"
        Else
            orden = orden + "DESCLIENTE"
        End If

        ' Passes the description labels, not the typed codes, as from/to pairs for clients,
        ' branches, collectors and types; then the two FechaCadena strings; then the zone, rubro
        ' and list labels. After those come 0, condicion, orden, 0, tipo narrowed to Byte and the
        ' literal MENSUAL TOTAL. The result becomes the report's data source.
        reporte.SetDataSource(informe.infControlCargaMensual(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, CByte(tipo), "MENSUAL TOTAL"))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Rubro range; Label24 and Label21 are passed to the report as the rubro from/to texts.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            TextBox9.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the rubro pair for Fecha1, the same target as the Down arrow.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        ElseIf Keyascii = 13 Then
            Fecha1.Focus()
        End If

        If Keyascii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Up goes to TextBox7, placing the rubro pair just after the collector pair in the arrow
    ''' chain.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Only the branch and city boxes select their text on entry, so typing replaces the previous
    ''' code; an empty box is left alone. sender is converted implicitly to TextBox, which Option
    ''' Strict Off allows.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus, TextBox6.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus
        Dim cuadroTexto As TextBox = sender
        If cuadroTexto.Text.Length > 0 Then
            cuadroTexto.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Steps the selection through a fixed layout of two characters, a separator, two, a separator
    ''' and four. A caret at 2 selects positions 3 to 4, and a caret at 5 selects 6 to 9, so the
    ''' next part is highlighted for overtyping. SelectionStart is read late-bound into a String and
    ''' compared with integer cases, a conversion Option Strict Off permits.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim selectionStart As String = sender.SelectionStart
        Select Case selectionStart
            Case (2)
                sender.Select(3, 2)
            Case (5)
                sender.Select(6, 4)
        End Select
    End Sub

    ''' <summary>
    ''' Entering a date box highlights its first two characters, the first part of that layout.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        sender.Select(0, 2)
    End Sub

End Class
End Namespace
