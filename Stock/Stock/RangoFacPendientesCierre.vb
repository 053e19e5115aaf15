' Collects report filters on a form and, on Mostrar, opens a Crystal report built from them in a
' separate viewer window. The city box, the collector range and a date range become an SQL
' fragment in ArmarCondicion. The date range applies to either the due date or the sale date.
' Every lookup box also fills a description label, and those labels are handed to the report call
' alongside that fragment. Each number box shares one key scheme: a character filter, Enter to
' move on, '*' to open a lookup, and arrow keys to move between boxes. Window state and the
' gradient colours are read from ElriVo.xml beside the assembly on load and written back on
' closing.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Namespace Stock
Partial Public Class RangoFacPendientesCierre
    Inherits System.Windows.Forms.Form
    Private SentSucursal As New SentSucursal.Sucursal
    Private SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    Dim tipo As Integer
    ''' <summary>
    ''' SQL fragment rebuilt by ArmarCondicion on every Mostrar click and read by
    ''' infRangoFacPendientes straight afterwards; it is only meaningful between those two calls.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort clause handed to the report query; infRangoFacPendientes resets it to an empty string
    ''' before each use.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Colour names recorded by ColorChanged and written back to ElriVo.xml by _Closing under the
    ''' keys Name + "Color1" and Name + "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Wired only to BottomRightColor's event. It repaints the gradient, then records both pickers'
    ''' colour names so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' MyBase.OnPaintBackground is not called, so the gradient replaces the default background
    ''' entirely.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oBrush As System.Drawing.Brush 'for the gradient

        Try
            ' An empty client rectangle, as when the form is minimized, makes the
            ' LinearGradientBrush constructor throw. The empty Catch then leaves the background
            ' unpainted for that pass instead of raising out of the paint cycle.
            oBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' oBrush is still Nothing when the constructor threw, so the test keeps Finally from
            ' calling Dispose on nothing.
            If Not (oBrush Is Nothing) Then
                'Make sure we get rid of our brush
                oBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint on each resize so the gradient is recomputed for the new rectangle.
    ''' Otherwise only newly exposed strips would repaint, mismatched with the old gradient.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the saved window state and gradient colours from ElriVo.xml in the folder of the
    ''' running assembly. The file must exist and contain a configuration/Usuario element. Otherwise
    ''' Load or the For Each throws.
    ''' </summary>
    Private Sub Configuraciones()
        ' Se crea el objeto assembly 
        Dim ensamblado As Assembly
        ensamblado = Assembly.GetExecutingAssembly() 'only current assembly
        'Se especifica la ubicación del assembly
        Dim strPath As String = ensamblado.Location
        ' Directory of the assembly file; ElriVo.xml is expected next to it, the same path
        ' _Closing later saves to.
        strPath = Path.GetDirectoryName(strPath)

        Dim myFileInfo As FileInfo = New FileInfo(strPath & "\ElriVo.xml")

        Dim xmldoc As New XmlDocument
        xmldoc.Load(myFileInfo.FullName)

        Dim item As XmlNode
        ' Walks the children of configuration/Usuario and looks only at add elements. Each add
        ' element needs both key and value attributes, because GetNamedItem(...).Value is read
        ' directly.
        For Each item In xmldoc.Item("configuration").Item("Usuario")
            If item.Name = "add" Then
                ' A key equal to the form's Name holds the window state: "1" maximizes, any other
                ' value gives Normal.
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If item.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                ' Name + "Color1" sets the top-left picker and Name + "Color2" the bottom-right
                ' one, matching the keys _Closing writes. The stored text is a colour name turned
                ' back into a colour by Color.FromName.
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(item.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse. It loads the same file, overwrites the value of each
    ''' matching add entry and saves it. Entries that do not already exist are not created, so a
    ''' missing key stays missing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Se crea el objeto assembly 
        Dim ensamblado As Assembly
        ensamblado = Assembly.GetExecutingAssembly() 'only current assembly
        'Se especifica la ubicación del assembly
        Dim strPath As String = ensamblado.Location
        strPath = Path.GetDirectoryName(strPath)

        Dim myFileInfo As FileInfo = New FileInfo(strPath & "\ElriVo.xml")

        Dim xmldoc As New XmlDocument
        xmldoc.Load(myFileInfo.FullName)

        Dim item As XmlNode
        For Each item In xmldoc.Item("configuration").Item("Usuario")
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Maximized is stored as "1"; Normal and Minimized both store "0", so a form
                    ' closed while minimized reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        item.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        item.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last recorded, which may differ
                    ' from the colours loaded by Configuraciones.
                    item.Attributes.GetNamedItem("value").Value = Color1
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    item.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document in place; any exception from Load or Save propagates
        ' out of this Closing handler.
        xmldoc.Save(myFileInfo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto rather than by a Handles clause. Escape (27) closes
    ''' the form, which in turn runs _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Restores every filter to its default: number boxes and their description labels are emptied
    ''' and due-date filtering is selected. The dates are widened to 01/01/1900 through 31/12/9999,
    ''' so an untouched form covers all dates.
    ''' </summary>
    Private Sub Limpiar()
        'Number
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox8.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TextBox9.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""

        'Description
        Label6.Text = ""
        Label10.Text = ""
        Label8.Text = ""
        Label7.Text = ""
        Label13.Text = ""
        Label12.Text = ""
        Label19.Text = ""
        Label18.Text = ""
        Label24.Text = ""
        Label21.Text = ""
        Label27.Text = ""
        Label28.Text = ""
        Label29.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label32.Text = ""

        RadioButton1.Checked = True
        ' ResetText before assigning the default text, so the date controls start from the fixed
        ' range and not from a leftover value.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = "01/01/1900"
        Fecha2.Text = "31/12/9999"

        FlatRadioButton9.Checked = (True)
        FlatRadioButton4.Checked = (True)
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips, creates the two empty ZONA tables and wires Salir to KeyPress.
    ''' It is meant to run once from _Load, since each further call would attach Salir again and
    ''' close on Escape twice.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")
        Label17.Text = "Desde Zona"
        Label15.Text = "Hasta Zona"
        Label5.Text = "Desde Fecha"
        Label23.Text = "Hasta Fecha"
        RadioButton1.Text = "Fecha Vencimiento"
        RadioButton2.Text = "Fecha Movimiento"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub

    ''' <summary>
    ''' Order matters here. Texto wires captions and the Escape handler, and Limpiar sets the
    ''' default values. Principal.AsignarEventos(Me) runs next, and Configuraciones is applied last,
    ''' so the saved window state and colours sit on top of the defaults before focus goes to the
    ''' start date.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
        Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before infRangoFacPendientes because the report call reads the
    ''' condicion field it fills. When Validaciones fails, neither runs and no viewer opens.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            ArmarCondicion()
            infRangoFacPendientes()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Key scheme shared by every number box. A character not found in StringCadena is zeroed and
    ''' swallowed, and Enter (13) moves on, here to cmdMostrar. '*' (42) opens the CIUDAD lookup,
    ''' but only when '*' is itself in StringCadena, since a zeroed key never reaches that test.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona Imp", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The lookup reports its choice through the shared Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas. A key of 0 is treated as no
            ' choice, and the box keeps its value.
            If Not Campo_clave_tablas = 0 Then
                ' Tag keeps the chosen Campo_clave_tablas while Text shows Campo_numero_tablas.
                ' This box fetches its label through Descripcion_Tabla by key, not from
                ' Campo_descripcion_tablas.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = funcion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, EmpCodigo)
            End If
            ' Zeroing the '*' lets the final test mark the key handled, so the asterisk itself is
            ' never typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Client box: Enter continues to TextBox13 and '*' opens the CLIENTES lookup. That lookup
    ''' receives more column and caption arguments than the other lookups.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                ' The label shows surname and first name, each right-trimmed and joined by one
                ' space, built by the SQL expression passed to Descripcion_Tabla.
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Zone range start: Enter goes to TextBox14, and '*' opens the ZONA lookup; the label takes
    ''' the lookup's own description.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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

    ''' <summary>
    ''' Zone range end; Enter moves on to TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' City range start, using the same CIUDAD lookup as TextBox1; Enter moves to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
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
            If Not Campo_clave_tablas = 0 Then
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
    ''' City range end; Enter continues to TextBox4.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Client type range start (TIPOCLIENTE); Enter moves to TextBox3, the range end.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Price list range start (TIPOLISTA); Enter moves to TextBox12, the range end.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Seller range start (VENDEDOR); Enter moves to TextBox5, the range end.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Enter from here jumps to TextBox8, so the Enter chain that began at TextBox2 joins the
    ''' collector and date boxes.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Collector lower bound: its number becomes the &gt;= side of the CO.NUMCOBRADOR filter in
    ''' ArmarCondicion.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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

    ''' <summary>
    ''' Collector upper bound: its number becomes the &lt;= side of the filter. Enter continues to
    ''' TextBox1, whose Enter then reaches cmdMostrar.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Date boxes have no character filter and never set Handled, so every key, '*' included, still
    ''' reaches the control. Enter advances to Fecha2, and '*' shows the control's Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Fecha2.Focus()
        End If
        If keyascii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter from the end date continues to TextBox8, the collector lower bound.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox8.Focus()
        End If
        If keyascii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys walk the boxes much like Enter. Fecha1, Fecha2, TextBox8, TextBox7 and TextBox1
    ''' form a closed loop in both directions. Down from TextBox1 therefore goes to Fecha1, whereas
    ''' Enter goes to cmdMostrar. Setting Handled keeps the arrow from being processed further by
    ''' the box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.handled = True
        End Select
    End Sub

    ''' <summary>
    ''' No box leads into TextBox2 by Up or Down. The chain from TextBox2 down to TextBox5 feeds
    ''' into the loop at TextBox8 and leaves it upward at TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox8 returns to Fecha2, not to TextBox5, which keeps TextBox8 inside the
    ''' five-box loop.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = true
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = true
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = true
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = true
        End Select
    End Sub

    ''' <summary>
    ''' Each Validated handler hands descripcion_rango a box, its own label and that table's columns
    ''' with EmpCodigo, and shows the returned text through Mensaje. These labels are what
    ''' infRangoFacPendientes passes to the report, so each handler must name the label paired with
    ''' its box.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Uses the same trimmed surname-plus-name expression as the '*' lookup, so Label10 reads
        ' the same whichever way it was filled.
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

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Date boxes need no table lookup; they only relay the control's own Mensaje text.
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Returns False, and moves focus to TextBox7, only when both collector boxes are filled and
    ''' TextBox7 sorts before TextBox8. The comparison is on text, so "10" sorts before "9".
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            If TextBox7.Text < TextBox8.Text Then
                Dim x As String = "El Hasta no puede ser menor al desde. Favor Verifique...."
                Mensaje(x)
                TextBox7.Focus()
                ' Returning False stops cmdMostrar_Click before ArmarCondicion, so no report
                ' window opens.
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds condicion from scratch. Each piece starts with AND and ends with a space, so any
    ''' combination concatenates cleanly. Single quotes in user text are doubled before being
    ''' wrapped in SQL quotes. Only the city, collector and date filters become SQL here; the other
    ''' boxes reach the report only through their labels.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' Matches NUMCIUDAD as text; for example TextBox1 = "12" adds "AND CU.NUMCIUDAD = '12' ".
        If TextBox1.Text.Length <> 0 Then condicion = condicion + "AND CU.NUMCIUDAD = '" + Replace(TextBox1.Text, "'", "''") + "' "
        ' The three collector lines are mutually exclusive. TextBox8 = "3" with TextBox7 = "7"
        ' gives "AND CO.NUMCOBRADOR >= '3' AND CO.NUMCOBRADOR <= '7' ", "3" alone gives only the
        ' >= part, and two empty boxes add nothing. The comparison is on quoted values, as in
        ' Validaciones.
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then condicion = condicion + "AND CO.NUMCOBRADOR >= '" + Replace(TextBox8.Text, "'", "''") + "' AND CO.NUMCOBRADOR <= '" + Replace(TextBox7.Text, "'", "''") + "' "
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then condicion = condicion + "AND CO.NUMCOBRADOR >= '" + Replace(TextBox8.Text, "'", "''") + "' "
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then condicion = condicion + "AND CO.NUMCOBRADOR <= '" + Replace(TextBox7.Text, "'", "''") + "' "
        ' RadioButton1 filters on FC.FECHAVCTO, otherwise on V.FECHAVENTA. The start date is cast
        ' at 00:00:00 and the end date at 23:59:59, so the whole last day counts, e.g. a record at
        ' 18:30 on the end date still passes.
        If Me.RadioButton1.Checked Then
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicion = condicion + "AND FC.FECHAVCTO  >= CAST('" + Replace(Fecha1.FechaCadena, "'", "''") + " 00:00:00 ' AS DATETIME) AND CAST(FC.FECHAVCTO AS DATETIME) <= CAST('" + Replace(Fecha2.FechaCadena, "'", "''") + " 23:59:59 ' AS DATETIME) "
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicion = condicion + "AND FC.FECHAVCTO >= CAST('" + Replace(Fecha1.FechaCadena, "'", "''") + " 00:00:00 ' AS DATETIME) "
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicion = condicion + "AND FC.FECHAVCTO <= CAST('" + Replace(Fecha2.FechaCadena, "'", "''") + " 23:59:59 ' AS DATETIME) "
        Else
            ' Same three-way choice for the sale date; when both FechaCadena values are empty, no
            ' date condition is added at all.
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicion = condicion + "AND V.FECHAVENTA >= CAST('" + Replace(Fecha1.FechaCadena, "'", "''") + " 00:00:00 ' AS DATETIME) AND CAST(V.FECHAVENTA AS DATETIME) <= CAST('" + Replace(Fecha2.FechaCadena, "'", "''") + " 23:59:59 ' AS DATETIME) "
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicion = condicion + "AND V.FECHAVENTA >= CAST('" + Replace(Fecha1.FechaCadena, "'", "''") + " 00:00:00 ' AS DATETIME) "
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicion = condicion + "AND V.FECHAVENTA <= CAST('" + Replace(Fecha2.FechaCadena, "'", "''") + " 23:59:59 ' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' Creates a new viewer form and a new report object on every call, so each Mostrar opens
    ''' another window. The report's data comes from informe.infRangoFacPendientes_Cierre, fed with
    ''' the description labels, both date strings, condicion, the empty orden and tipo.
    ''' </summary>
    Private Sub infRangoFacPendientes()
        Ver = New VerInformes
        reporte = New Reportes.infConsultaFacPendientesCierre
        'Todos los parametros tienen que estar llenos porque sino da error
        orden = ""
        ' Arguments are positional: city, client, seller pair, collector pair, client type pair,
        ' both dates, zone pair, rubro pair, then price list pair. Swapping two labels would put a
        ' description under the wrong heading without any error.
        reporte.SetDataSource(informe.infRangoFacPendientes_Cierre(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, _
                                                       Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo))
        ' The group tree is hidden, and the viewer is shown maximized and non-modal, so this form
        ' stays open and usable behind it.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Rubro range: TextBox10 is the start and TextBox9 the end, both looked up in RUBROCLIENTE.
    ''' Their labels Label24 and Label21 are passed to the report.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Enter from TextBox10 moves to TextBox9, and Enter from TextBox9 moves into Fecha1 and the
    ''' date loop.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Up from TextBox10 leads to TextBox7. By Enter or arrows, TextBox10 and TextBox9 are reached
    ''' only from each other, so the pair is entered some other way, such as by mouse.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Selects the whole text on focus, so typing replaces the old number instead of appending to
    ''' it. Only TextBox1, TextBox8 and TextBox7 are wired here, and an empty box is left alone.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox8.GotFocus, TextBox7.GotFocus
        Dim tb As TextBox
        tb = CType(sender, TextBox)
        If tb.Text.Length > 0 Then
            tb.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Steps the selection through a day/month/year text laid out like "01/01/1900", with
    ''' separators at indexes 2 and 5. When the caret reaches 2 after the day digits, characters 3–4
    ''' (the month) are selected. At 5 the year characters 6–9 are selected. sender is typed Object,
    ''' so SelectionStart and Select are resolved by late binding at run time.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Select Case CStr(sender.SelectionStart)
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select

    End Sub

    ''' <summary>
    ''' Selects the first two characters, the day part, on focus. Typing overwrites them, and
    ''' Fecha_TextChanged then moves the selection on to the month.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        sender.Select(0, 2)
    End Sub

End Class
End Namespace
