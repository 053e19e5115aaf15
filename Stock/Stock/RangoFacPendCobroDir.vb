' Collects filter ranges and a due-date range, turns them into a SQL condition, and opens a
' Crystal report built from informe.infListadoFacPendCobro. Load runs Texto, Limpiar,
' AsignarEventos and Configuraciones in that order, so the window state and gradient colours read
' from ElriVo.xml override the defaults; _Closing writes them back. Each pair of text boxes bounds
' one range (CLIENTES, ZONA, CIUDAD, TIPOCLIENTE, TIPOLISTA, VENDEDOR, COBRADOR, RUBROCLIENTE). In
' each box, KeyPress filters characters against StringCadena, '*' opens a Buscar_Tabla lookup, and
' Enter and the arrow keys walk a fixed focus chain; Validated fills the matching description
' label. Mostrar validates, rebuilds condicion, and then passes the labels and condicion to the
' report.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Data.SqlClient
Imports SentSucursal
Imports System.Xml
Imports System.IO
Imports System.ComponentModel

Namespace Stock
Partial Public Class RangoFacPendCobroDir
    Inherits System.Windows.Forms.Form

    Dim SentSucursal As New Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    Dim tipo As Integer
    ''' <summary>
    ''' Holds AND-prefixed SQL fragments. ArmarCondicion resets it to empty and rebuilds it on every
    ''' Mostrar click, and infRangoFacPendientesDir hands it to the report, so no filter carries
    ''' over between clicks.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Set to an empty string just before each report call and passed unchanged as the ordering
    ''' argument.
    ''' </summary>
    Dim orden As String
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Handles TopLeftColor.ColorChanged and BottomRightColor.ColorChanged. Both names are captured here because _Closing
    ''' writes Color1 and Color2 back to the settings file whatever their values are at that moment.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces a full repaint, so OnPaintBackground redraws the gradient with the new
        ' colour at once rather than only where the form is next invalidated.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' LinearGradientBrush throws when its rectangle has zero width or height, for example when
        ' the form is minimised; the empty Catch then leaves the background unpainted instead of
        ' failing the paint.
        Try
            ' ForwardDiagonal runs the blend from the top-left corner to the bottom-right corner
            ' of ClientRectangle, so the gradient scales with the form size.
            Using br As System.Drawing.Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(br, Me.ClientRectangle)

            End Using

        Catch
            'Do nothing

        End Try

    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' A resize only invalidates newly exposed strips. Without a full Refresh, the gradient
        ' would be stretched over the new size in those strips only, leaving visible seams.
        Refresh()

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Entries are the "add" children
    ''' of configuration/Usuario, keyed by this form's Name. Nothing here is caught, so a missing
    ''' file, a missing Usuario element, or an add node without key or value fails the Load handler.
    ''' </summary>
    Private Sub Configuraciones()
        ' The file is located next to the assembly that holds this code rather than in the current
        ' directory, so it is found wherever the program is started from.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim FName As String = Asm.Location
        Dim Fpath As String
        Fpath = System.IO.Path.GetDirectoryName(FName)

        Dim fi As IO.FileInfo = New IO.FileInfo(Fpath + "\ElriVo.xml")
        Dim objXMLDoc As XmlDocument = New XmlDocument

        objXMLDoc.Load(fi.FullName)

        ' Every child of Usuario is visited, including comments and other elements, which is why
        ' the Name test below is needed before attributes are read.
        For Each nodo As XmlNode In objXMLDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                ' The entry keyed by the form's Name alone holds the window state: "1" means
                ' maximised, and any other value gives Normal.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.FromName returns a colour with an ARGB value of 0 when the stored name
                    ' is not a predefined colour name.
                    TopLeftColor.Color = Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                ' Keys follow the pattern Name + "Color1" and Name + "Color2"; each one sets one
                ' end of the background gradient.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes the window state and gradient colour names back into ElriVo.xml. Only keys that
    ''' already exist are updated; no node is ever added, so a form with no entries in the file
    ''' keeps no settings.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Reloads the file from disk rather than reusing anything from Configuraciones, so the
        ' write reflects the file as it is at closing time.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim FName As String = Asm.Location
        Dim Fpath As String
        Dim objXMLDoc As Xml.XmlDocument
        Fpath = System.IO.Path.GetDirectoryName(FName)

        Dim fi As IO.FileInfo = New IO.FileInfo(Fpath + "\ElriVo.xml")

        objXMLDoc = New XmlDocument

        objXMLDoc.Load(fi.FullName)

        For Each nodo As XmlNode In objXMLDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Mirrors the encoding read by Configuraciones: "1" for Maximized, and "0" for
                    ' Normal and also for Minimized.
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                ' Color1 and Color2 come from ColorChanged, which stores the Color.Name of each
                ' picker.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If
        Next
        ' Save rewrites the whole file, so any other form's entries loaded above are written back
        ' unchanged alongside this form's values.
        objXMLDoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form when Escape (code 27) is pressed. It is attached to the form's KeyPress in
    ''' Texto through AddHandler rather than through a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Empties all eight range pairs and their description labels, then puts both dates back to
    ''' today. Focus ends on Fecha1, the first field the user is expected to fill.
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

        ' ResetText clears whatever the date controls hold before today's short date is written,
        ' so a half-typed value does not mix with the new one.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' ArmarCondicion reads only FlatRadioButton10 and FlatRadioButton11 to add an HORARIO
        ' filter; the defaults set here are 9, 4 and 12.
        FlatRadioButton9.Checked = True
        FlatRadioButton4.Checked = True
        FlatRadioButton12.Checked = True
        Fecha1.Focus()


    End Sub
    ''' <summary>
    ''' Sets the Spanish captions, the button access keys and the tooltips, creates both DataTables,
    ''' and attaches the Escape handler. Load calls it once per form instance.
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
        ' Attached here rather than with Handles, so Salir is hooked exactly once, when Load runs
        ' Texto.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters here: captions first, then the default values, then AsignarEventos, and
    ''' Configuraciones last so the stored window state and colours are applied over the defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Nothing runs if Validaciones fails. On success, condicion is rebuilt before the report call
    ''' because the report reads that field directly.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoFacPendientesDir()
        End If

    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub

    ''' <summary>
    ''' Every range box uses this same pattern. Any character not found in StringCadena is zeroed
    ''' and swallowed. Enter moves focus to the next field. '*' (code 42) opens a lookup, and a
    ''' non-zero Campo_clave_tablas afterwards counts as a selection. The lookup branch can only run
    ''' if StringCadena contains '*', because every other character has already been zeroed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        ' The '*' itself is never typed into the box, because KeyAscii is set to 0 after the
        ' lookup whether or not something was chosen.
        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", _
             "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", _
             "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            ' Tag keeps the key value (CODCLIENTE) and Text shows the visible number (NUMCLIENTE).
            ' Clients get their label from a separate Descripcion_Tabla query that joins the
            ' trimmed APELLIDO and NOMBRE, not from Campo_descripcion_tablas.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

            End If
            KeyAscii = 0
        End If
        ' Setting Handled stops the control from inserting the character, which is how both
        ' rejected keys and '*' are suppressed.
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter chain: TextBox1 → TextBox2 → TextBox13 → TextBox14 → TextBox15 →
                ' cmdMostrar.
                TextBox13.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", _
             "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", _
             "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower bound of the ZONA range. For every table other than CLIENTES, the label text comes
    ''' straight from Campo_descripcion_tablas after the lookup.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", _
                         "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", _
                         "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Lower bound of the CIUDAD range; Enter from here jumps to cmdMostrar, which ends the Enter
    ''' chain that starts at TextBox1.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If

        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", _
                   "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", _
                   "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Upper bound of the CIUDAD range. It starts a second Enter chain: TextBox16 → TextBox4 →
    ''' TextBox3 → TextBox11 → TextBox12 → TextBox6 → TextBox5 → TextBox8 → TextBox7 → TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If

        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", _
                   "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", _
                   "", "", "", "", "", "", "", "", "")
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
    ''' TIPOCLIENTE range, lower bound; TextBox3 is its upper bound.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", _
                         "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", _
                         "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TIPOLISTA range, lower bound; TextBox12 is its upper bound.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", _
                         "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()

            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", _
                         "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' VENDEDOR range, lower bound; TextBox5 is its upper bound.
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
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", _
                         "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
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
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", _
                         "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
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
    ''' <summary>
    ''' COBRADOR range, lower bound. Together with TextBox7, these are the only range boxes whose
    ''' text goes directly into the SQL built by ArmarCondicion.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", _
                         "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the COBRADOR upper bound moves focus to TextBox15, joining the first
                ' chain just before cmdMostrar.
                TextBox15.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", _
                         "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", _
                         "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Date fields skip the StringCadena filter, so every key reaches the control. Enter moves on
    ''' to Fecha2, and '*' shows the control's own Mensaje text without being suppressed.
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
            ' Enter from Fecha2 moves focus to the COBRADOR range, so the dates and the collector
            ' bounds are entered together.
            TextBox8.Focus()

        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If


    End Sub
    ''' <summary>
    ''' The arrow handlers give Up/Down a fixed route between fields. Setting Handled keeps the
    ''' control from also acting on the arrow key. The Up and Down routes are not exact mirrors of
    ''' the Enter chains; TextBox1 goes Up to Fecha2, for example.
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
    ''' Down from TextBox15 wraps to Fecha1, and Up from Fecha1 returns to TextBox15, which closes
    ''' one loop of the arrow route.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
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
                TextBox12.Focus()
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
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox8 goes to Fecha2, matching Enter from Fecha2, which lands on TextBox8.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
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
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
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
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Each Validated handler passes the box, its description label, the NUM column, the table and
    ''' the description expression to funcion.descripcion_rango, then hands the returned text to
    ''' Mensaje. Clients use the same APELLIDO + NOMBRE expression as the lookup.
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
    ''' For dates, the message comes from the control's own Mensaje property instead of a table
    ''' query.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Only the client range is checked, and only when both ends are filled; an empty end always
    ''' passes. The numbers are compared as numbers, so Desde "9" with Hasta "10" passes.
    ''' </summary>
    Function Validaciones() As Boolean
        ' Val reads leading digits only: "12abc" gives 12 and "abc" gives 0. So with Desde "10"
        ' and Hasta "9", 9 < 10 fails and focus returns to TextBox2.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If Val(TextBox2.Text) < Val(TextBox1.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds condicion from the COBRADOR bounds, the due-date bounds and the HORARIO buttons.
    ''' Every fragment starts with AND, so the string only makes sense when appended after another
    ''' condition. Each pair of bounds yields both limits, one limit, or nothing when both ends are
    ''' empty.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            ' Single quotes are doubled before each value is placed inside a quoted literal, so a
            ' ' in the input stays part of the value. For example, Desde 3 and Hasta 7 give: AND
            ' CO.NUMCOBRADOR >= '3' AND CO.NUMCOBRADOR <= '7'.
            condicion = condicion & "AND CO.NUMCOBRADOR >= '" + TextBox8.Text.Replace("'", "''") + "' AND CO.NUMCOBRADOR <= '" + TextBox7.Text.Replace("'", "''") + "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR >= '" + TextBox8.Text.Replace("'", "''") + "'"
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR <= '" + TextBox7.Text.Replace("'", "''") + "' "
        End If
        ' The range covers whole days: the Desde day from 00:00:00 through 23:59:59 of the Hasta
        ' day, so invoices due at any time on the last day are included.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND FC.FECHAVCTO  >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & " 00:00:00 ' AS DATETIME)" & _
                        " AND CAST(FC.FECHAVCTO AS DATETIME) <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND FC.FECHAVCTO >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND FC.FECHAVCTO <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & " 23:59:59 ' AS DATETIME) "
        End If
        ' FlatRadioButton10 selects HORARIO 1 and FlatRadioButton11 selects HORARIO 2; with
        ' neither checked, no HORARIO fragment is added.
        If FlatRadioButton10.Checked Then
            condicion += "AND V.HORARIO = 1 "
        End If
        If FlatRadioButton11.Checked Then
            condicion += "AND V.HORARIO = 2 "
        End If
    End Sub
    ''' <summary>
    ''' Creates a new viewer and a new report object on every call, so each Mostrar click opens its
    ''' own window.
    ''' </summary>
    Private Sub infRangoFacPendientesDir()
        Ver = New VerInformes
        reporte = New Reportes.infFacPendCobroDir
        orden = ""
        ' The report receives the description labels rather than the typed numbers: clients
        ' (6/10), VENDEDOR (13/12), COBRADOR (19/18), TIPOCLIENTE (8/7), ZONA (29/30),
        ' RUBROCLIENTE (24/21) and TIPOLISTA (27/28). It also gets both date strings, condicion,
        ' orden, tipo and the fixed 0, 0 and False arguments.
        reporte.SetDataSource(informe.infListadoFacPendCobro(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo, False))
        ' DisplayGroupTree = False hides the viewer's group tree pane, so the report fills the
        ' window.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub


    ''' <summary>
    ''' RUBROCLIENTE range. TextBox10 and TextBox9 feed Label24 and Label21, which go to the report
    ''' as its RUBROCLIENTE bounds.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", (EmpCodigo)))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", (EmpCodigo)))
    End Sub
    ''' <summary>
    ''' Lower bound of the RUBROCLIENTE range. Enter chain: TextBox10 → TextBox9 → Fecha1. Lookups
    ''' follow the same '*' pattern as the other range boxes.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If

        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", _
                   "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", _
                   "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If

        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", _
                   "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", _
                   "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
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
    ''' Up from TextBox10 returns to TextBox7, the COBRADOR upper bound, while Down from TextBox9
    ''' goes on to Fecha1.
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
    ''' Selecting all existing text when these boxes get focus means the next typed key replaces the
    ''' old value instead of being appended to it. The cast relies on sender being a TextBox, which
    ''' holds for the four controls listed.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.GotFocus, TextBox16.GotFocus, TextBox7.GotFocus, TextBox8.GotFocus
        Dim t As TextBox = sender ' Obtain a reference to the TextBox control.

        ' Select all text if present.
        If t.Text.Length > 0 Then
            t.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Steps the selection through a dd?mm?yyyy layout: two characters, a separator, two
    ''' characters, a separator, then four characters. Once the caret reaches position 2 (say, after
    ''' typing "15"), characters 3–4 are selected so the month is typed over. At position 5,
    ''' characters 6–9 are selected for the year. The calls on sender are late-bound.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim i As String = CStr(sender.SelectionStart)


        ' i is a String compared against the integers 2 and 5; the comparison works through
        ' implicit conversion, so any other caret position leaves the selection as it is.
        Select Case i
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' Selects the first two characters (the day) on entry, so the date is typed over from the
        ' start, and TextChanged then moves the selection on to the month and the year.
        sender.Select(0, 2)
    End Sub
End Class
End Namespace
