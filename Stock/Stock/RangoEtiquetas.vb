' Runs a client label report. Up to five client numbers, typed in or picked through a '*' lookup,
' become an OR filter on C.NUMCLIENTE. When cmdMostrar is clicked, that filter goes to
' informe.infEtiquetas together with an ordering column and the texts of the filter description
' labels, and the result feeds an infEtiquetas report shown in a VerInformes window. Each input
' box has a KeyPress handler that filters keys through StringCadena, advances on Enter and opens
' Buscar_Tabla on '*', a KeyDown handler for arrow navigation, and a Validated handler that
' refreshes its description through funcion.descripcion_rango. Load runs Texto, Limpiar,
' AsignarEventos and Configuraciones in that order, and Closing writes the window state and
' gradient colours back to the same XML file. The background is a diagonal gradient between
' TopLeftColor and BottomRightColor, repainted on every resize and bottom-right colour change.
Imports System.io
Imports System.reflection
Imports System.xml

Namespace Stock
''' <summary>
''' Label report screen. Up to five client numbers are typed or picked from a lookup, and the labels
''' are printed ordered by number or name. Window state and the two gradient colours are kept in
''' ElriVo.xml between sessions.
''' </summary>
Partial Public Class RangoEtiquetas
    Private SentSucursal As New SentSucursal.Sucursal
    Private SentCliente As New SentClientes.Clientes

    ''' <summary>
    ''' Texto replaces both with fresh, empty tables named ZONA each time it runs.
    ''' </summary>
    Private dtZona, DtZona2 As DataTable
    Private newRow1 As DataRow
    ''' <summary>
    ''' tipo goes to informe.infEtiquetas as its last argument through CByte, so it must stay
    ''' between 0 and 255 or the conversion throws an OverflowException.
    ''' </summary>
    Private i, tipo As Integer
    ''' <summary>
    ''' Filter text built by ArmarCondicion and read by infRangoEtiquetas; because the two share
    ''' this field, ArmarCondicion must run first on every print.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Ordering column name chosen in infRangoEtiquetas from the radio buttons and passed to
    ''' informe.infEtiquetas.
    ''' </summary>
    Private orden As String

    ''' <summary>
    ''' Colour names written back to ElriVo.xml on closing. They are only set in ColorChanged, so
    ''' they stay Nothing until the bottom-right picker raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        ' Refresh invalidates the whole client area so OnPaintBackground redraws the gradient with
        ' the new colour at once, not only where the window is next uncovered.
        Refresh()
        ' Color.Name gives a name such as Navy for known colours; Configuraciones turns the stored
        ' string back into a colour with Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a gradient running diagonally from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right, in place of the plain BackColor
    ''' fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush
        ' If the client area has zero width or height, as when the window is minimized, the
        ' gradient brush constructor throws; the empty Catch swallows that and the background is
        ' left unpainted for that pass.
        Try
            pincel = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, ClientRectangle)
        Catch
        Finally
            ' pincel stays Nothing when the constructor throws, hence the check before Dispose; a
            ' new brush is made on every paint, so each one is disposed here.
            If Not pincel Is Nothing Then : pincel.Dispose() : End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans ClientRectangle, so a size change alters every pixel; Refresh forces a
    ''' full repaint instead of painting only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' "add" entries are matched by key against the form Name ("RangoEtiquetas"). Renaming the form
    ''' changes the keys it looks for.
    ''' </summary>
    Private Sub Configuraciones()

        Dim mydocpath As String
        Dim MyAssembly As Assembly = Assembly.GetExecutingAssembly()

        Dim FullPathToAssembly As String = MyAssembly.Location
        mydocpath = FullPathToAssembly
        ' The file is looked up in the folder of the assembly's own location, not the current
        ' working directory, so with the assembly in folder X the file read is X\ElriVo.xml.
        mydocpath = System.IO.Path.GetDirectoryName(FullPathToAssembly)
        Dim archivo As FileInfo = New FileInfo(mydocpath & "\ElriVo.xml")
        Dim doc As XmlDocument
        Dim node As XmlNode
        doc = New XmlDocument
        ' Load throws if the file is missing or is not well-formed XML, and nothing here catches
        ' it, so the exception escapes from the form's Load handler.
        doc.Load(archivo.FullName)
        ' The string indexers pick child elements by name; if configuration or Usuario is absent
        ' the indexer returns Nothing and the For Each fails.
        For Each node In doc("configuration")("Usuario")
            ' Only add elements are examined; comments and other child nodes inside Usuario are
            ' passed over.
            If node.Name = "add" Then
                ' GetNamedItem returns Nothing when an attribute is absent, so each add element
                ' here needs both key and value attributes or the .Value access throws.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact string 1 maximizes; any other value, such as 0, gives a
                    ' normal window.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' With the form named RangoEtiquetas the keys are RangoEtiquetasColor1 and
                ' RangoEtiquetasColor2; Color1 sets the top-left picker and Color2 the
                ' bottom-right one.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the same three entries back into ElriVo.xml. Only entries that already exist are
    ''' updated; no new "add" entry is ever created, so a key missing from the file is never saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim mydocpath As String
        Dim MyAssembly As Assembly = Assembly.GetExecutingAssembly()

        Dim FullPathToAssembly As String = MyAssembly.Location
        mydocpath = FullPathToAssembly
        mydocpath = System.IO.Path.GetDirectoryName(FullPathToAssembly)
        Dim archivo As FileInfo = New FileInfo(mydocpath & "\ElriVo.xml")
        Dim doc As XmlDocument
        Dim node As XmlNode
        doc = New XmlDocument
        ' The file is read again here rather than kept from Configuraciones, so other entries
        ' changed in the file while this form was open survive; only the three keys below are
        ' rewritten.
        doc.Load(archivo.FullName)
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as 1; Normal and Minimized both become 0, so a form
                    ' closed while minimized reopens in normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                ' The Nothing checks leave the stored colour untouched when no colour change
                ' happened this session, instead of overwriting it with nothing.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" AndAlso Not Color1 Is Nothing Then node.Attributes.GetNamedItem("value").Value = Color1
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" AndAlso Not Color2 Is Nothing Then node.Attributes.GetNamedItem("value").Value = Color2

            End If
        Next
        ' Save rewrites the whole file in place, and nothing here catches a failure to write it.
        doc.Save(archivo.FullName)
    End Sub

    '***********************************
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) 'Salir con el escape
        ' Asc gives the typed character's code, and 27 is Escape. Texto attaches this handler to
        ' the form's KeyPress, and the form receives keys typed in child controls only when its
        ' KeyPreview property is on.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    '***********************************

    Private Sub Limpiar()
        ' Clears every number box together with its description label. The labels matter because
        ' infRangoEtiquetas sends label texts, not box texts, so a stale description would
        ' otherwise still be sent.
        TextBox1.Text = "" : TextBox2.Text = "" : TextBox17.Text = "" : TextBox18.Text = "" : TextBox19.Text = ""
        Label6.Text = "" : Label10.Text = "" : Label37.Text = "" : Label38.Text = "" : Label40.Text = ""

        TextBox4.Text = "" : TextBox3.Text = "" : Label8.Text = "" : Label7.Text = "" : TextBox6.Text = "" : TextBox5.Text = ""
        Label13.Text = "" : Label12.Text = "" : TextBox8.Text = "" : TextBox7.Text = ""
        Label19.Text = "" : Label18.Text = "" : TextBox10.Text = "" : TextBox9.Text = ""
        Label21.Text = "" : Label24.Text = "" : TextBox11.Text = "" : TextBox12.Text = ""
        Label27.Text = "" : Label28.Text = "" : TextBox13.Text = "" : TextBox14.Text = ""
        Label29.Text = "" : Label30.Text = "" : TextBox15.Text = "" : TextBox16.Text = ""
        ' The two date fields are reset and FlatRadioButton4 is checked, which infRangoEtiquetas
        ' turns into ordering by NUMCLIENTE, the default order.
        Label31.Text = "" : Label32.Text = "" : Fecha1.ResetText() : Fecha2.ResetText() : Me.FlatRadioButton4.Checked = True
        ' Focus returns to the first client box, where the client Enter chain starts.
        TextBox1.Focus()
    End Sub
    Private Sub Texto()
        dtZona = New DataTable("ZONA") : DtZona2 = New DataTable("ZONA")
        ' All five client box captions share the same word, one per box in the client ring.
        Label1.Text = "Cliente" : Label14.Text = "Cliente" : Label35.Text = "Cliente"
        Label36.Text = "Cliente" : Label39.Text = "Cliente"

        Me.FlatRadioButton5.Text = "Nombre"

        cmdMostrar.Text = "&Mostrar" : cmdLimpiar.Text = "Li&mpiar"

        ' Tooltips are attached through the Tool1 component rather than set on the buttons
        ' themselves.
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' AddHandler adds a new subscription each time it runs, so Texto must run once per form
        ' instance, as Load does; a second call would make Salir run twice per key.
        AddHandler KeyPress, AddressOf Salir 'Salir con el escape
    End Sub
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Texto creates the tables and captions and hooks Escape, Limpiar sets
        ' empty fields and the default ordering, AsignarEventos is given the whole form, and
        ' Configuraciones runs last so the saved window state and colours override the defaults.
        Texto() : Limpiar() : Call AsignarEventos(Me) : Call Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' In a single-line If every statement after Then belongs to the condition, so
        ' ArmarCondicion and infRangoEtiquetas both run only when Validaciones returns True, in
        ' this order because the report reads condicion.
        If Validaciones() Then ArmarCondicion() : infRangoEtiquetas()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' First of the five client-number boxes; Enter leads through TextBox1, 2, 17, 18 and 19 and
    ''' then to cmdMostrar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Any character not in StringCadena is zeroed and swallowed at the end. Because this
        ' filter runs first, Enter and '*' only take effect if StringCadena contains those
        ' characters too.
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox2.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            ' Buscar_Tabla searches CLIENTES by APELLIDO and shows extra columns for name, ID
            ' number, RUC and entry date; afterwards Campo_clave_tablas holds the chosen
            ' CODCLIENTE, and the code treats 0 as no selection.
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "",
                              "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC",
                              "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                ' Tag keeps the internal code and Text the visible client number; the label gets
                ' surname and name read back by that code for the current EmpCodigo.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)",
                                                     "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            ' Zeroing KeyAscii makes the last line swallow the '*' so it never lands in the box.
            KeyAscii = 0
        End If                                 '*************'
        ' e.Handled stops the TextBox from inserting the character; this is how both rejected keys
        ' and the lookup key are discarded.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1; Enter goes to TextBox17 and a lookup fills Label10.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox17.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "",
                              "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC",
                              "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)",
                                                     "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If                                 '*************'

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Third client box: Enter goes to TextBox18 and a lookup fills Label37.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox18.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "",
                              "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC",
                              "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label37.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)",
                                                     "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If                                 '*************'

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Fourth client box: Enter goes to TextBox19 and a lookup fills Label38.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox19.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "",
                              "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC",
                              "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label38.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)",
                                                     "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If                                 '*************'

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Fifth client box: Enter moves to cmdMostrar, so a typed list of numbers can be printed
    ''' straight away; a lookup fills Label40.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then cmdMostrar.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "",
                              "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC",
                              "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label40.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)",
                                                     "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If                                 '*************'

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Start of the zone range. Unlike the client boxes, the description comes straight from
    ''' Campo_descripcion_tablas as set by Buscar_Tabla, with no second lookup by code.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox14.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            ' ZONA is searched by DESZONA; every optional column argument is passed empty, so the
            ' lookup shows no extra columns.
            Call Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End of the zone range; Enter continues to the first city box, TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox15.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Start of the city range from CIUDAD; the description goes into Label31.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox16.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' End of the city range; Enter jumps to TextBox4, the first client-type box, where this long
    ''' Enter chain continues.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox4.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Start of the client-type range from TIPOCLIENTE; the description goes into Label8.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox3.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' End of the client-type range; Enter goes to TextBox11, the first price-list box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox11.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Start of the price-list range from TIPOLISTA; the description goes into Label27.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox12.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' End of the price-list range; Enter goes to TextBox6, the first seller box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox6.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Start of the seller range from VENDEDOR; the description goes into Label13.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox5.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' End of the seller range, with the description in Label12; Enter goes to TextBox8.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox8.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Start of the collector range from COBRADOR; the description goes into Label19.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox7.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' End of the collector range, with the description in Label18; Enter goes to TextBox10, the
    ''' first RUBROCLIENTE box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox10.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Date fields skip the StringCadena filter. '*' passes Fecha1.Mensaje to Mensaje, and since
    ''' e.Handled is not set here the key still reaches the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter on the second date goes to cmdMostrar, ending the chain that began at TextBox13.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move through the five client boxes as a ring: Up from TextBox1 wraps to
    ''' TextBox19, and Down from TextBox19 wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox19.Focus() : e.Handled = True
            Case Keys.Down : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus() : e.Handled = True
            Case Keys.Down : TextBox17.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus() : e.Handled = True
            Case Keys.Down : TextBox18.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox17.Focus() : e.Handled = True
            Case Keys.Down : TextBox19.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox18.Focus() : e.Handled = True
            Case Keys.Down : TextBox1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first zone box jumps into the client ring at TextBox2, so the long filter chain
    ''' is not closed like the client ring.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus() : e.Handled = True
            Case Keys.Down : TextBox14.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox13.Focus() : e.Handled = True
            Case Keys.Down : TextBox15.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox14.Focus() : e.Handled = True
            Case Keys.Down : TextBox16.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last city box goes to TextBox4, matching the Enter order.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox15.Focus() : e.Handled = True
            Case Keys.Down : TextBox4.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox16.Focus() : e.Handled = True
            Case Keys.Down : TextBox3.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus() : e.Handled = True
            Case Keys.Down : TextBox11.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus() : e.Handled = True
            Case Keys.Down : TextBox12.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus() : e.Handled = True
            Case Keys.Down : TextBox6.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox12.Focus() : e.Handled = True
            Case Keys.Down : TextBox5.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus() : e.Handled = True
            Case Keys.Down : TextBox8.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus() : e.Handled = True
            Case Keys.Down : TextBox7.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox8.Focus() : e.Handled = True
            Case Keys.Down : TextBox10.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from Fecha1 goes back to TextBox9, the last rubro box, and Down moves to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus() : e.Handled = True
            Case Keys.Down : Fecha2.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from Fecha2 wraps to TextBox1, joining the long chain back to the client boxes.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus() : e.Handled = True
            Case Keys.Down : TextBox1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' On leaving the box, descripcion_rango receives the box, its label, the number column,
        ' the table, the description expression and EmpCodigo, and its return value goes to
        ' Mensaje. Every filter box below uses this same call, changing only the table and
        ' columns.
        Call Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES",
                                             "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES",
                                             "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox17, Label37, "NUMCLIENTE", "CLIENTES",
                                             "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox18, Label38, "NUMCLIENTE", "CLIENTES",
                                             "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox19, Label40, "NUMCLIENTE", "CLIENTES",
                                             "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Client-type boxes look up NUMTIPOCLIENTE in TIPOCLIENTE and describe it with DESTIPOCLIENTE.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE",
                                             "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE",
                                             "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Price-list boxes look up NUMLISTA in TIPOLISTA and describe it with DESLISTA.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA",
                                             "DESLISTA", EmpCodigo))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA",
                                             "DESLISTA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Seller boxes look up NUMVENDEDOR in VENDEDOR and describe it with DESVENDEDOR.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR",
                                             "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR",
                                             "DESVENDEDOR", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Collector boxes look up NUMCOBRADOR in COBRADOR and describe it with DESCOBRADOR.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR",
                                             "DESCOBRADOR", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR",
                                             "DESCOBRADOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Zone boxes look up NUMZONA in ZONA and describe it with DESZONA.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA",
                                             "DESZONA", EmpCodigo))
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA",
                                             "DESZONA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' City boxes look up NUMCIUDAD in CIUDAD and describe it with DESCIUDAD.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD",
                                             "DESCIUDAD", EmpCodigo))
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD",
                                             "DESCIUDAD", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' On leaving a date field, Fecha1.Mensaje goes to Mensaje, the same call '*' makes in
        ' Fecha1_KeyPress.
        Call Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
    End Sub

    Function Validaciones() As Boolean
        ' Always returns True, so this check never holds the report back.
        Return True
    End Function

    ''' <summary>
    ''' Builds an OR list over C.NUMCLIENTE from the five client boxes, skipping empty ones.
    ''' </summary>
    Private Sub ArmarCondicion()

        ' Reset first so the numbers from a previous print do not carry over.
        condicion = ""


        ' Single quotes are doubled before the value goes inside quotes, so a number typed as 1'2
        ' becomes '1''2'. The first box never needs a leading OR.
        If TextBox1.Text.Length <> 0 Then _
            condicion = condicion & "C.NUMCLIENTE = '" & Replace(TextBox1.Text, "'", "''") & "' "

        ' Later boxes add OR only when condicion already holds something. Example: if TextBox1
        ' holds 12, TextBox17 holds 40 and the rest are empty, condicion becomes C.NUMCLIENTE =
        ' '12' OR C.NUMCLIENTE = '40' with a trailing space; if all five are empty it stays empty.
        If TextBox2.Text.Length <> 0 Then _
        condicion = condicion & If(condicion = "", "", "OR ") & "C.NUMCLIENTE = '" & Replace(TextBox2.Text, "'", "''") & "' "

        If TextBox17.Text.Length <> 0 Then _
        condicion = condicion & If(condicion = "", "", "OR ") & "C.NUMCLIENTE = '" & Replace(TextBox17.Text, "'", "''") & "' "

        If TextBox18.Text.Length <> 0 Then _
        condicion = condicion & If(condicion = "", "", "OR ") & "C.NUMCLIENTE = '" & Replace(TextBox18.Text, "'", "''") & "' "

        If TextBox19.Text.Length <> 0 Then _
        condicion = condicion & If(condicion = "", "", "OR ") & "C.NUMCLIENTE = '" & Replace(TextBox19.Text, "'", "''") & "' "

    End Sub


    ''' <summary>
    ''' Builds the report object, fetches its data from informe.infEtiquetas and shows it in a new
    ''' VerInformes window.
    ''' </summary>
    Private Sub infRangoEtiquetas()
        ' A new viewer is created on every click and shown without blocking, so several report
        ' windows can be open at once.
        Ver = New VerInformes

        reporte = New Reportes.infEtiquetas

        ' OrdenNum is passed as 0 alongside the order string.
        Dim OrdenNum As Byte = 0

        orden = ""

        If orden <> "" Then orden = orden & ", "
        ' FlatRadioButton4 orders by NUMCLIENTE and FlatRadioButton5 by NOMBRE; if neither is
        ' checked the column is DESCLIENTE.
        If FlatRadioButton4.Checked = True Then
            orden = orden & "NUMCLIENTE"
        ElseIf Me.FlatRadioButton5.Checked = True Then
            orden = orden & "NOMBRE"
        Else : orden = orden & "DESCLIENTE"
        End If

        ' Apart from the client numbers, which travel in condicion, each filter reaches
        ' informe.infEtiquetas as the text its description label shows, not as the typed number.
        ' The dates go as Fecha1.FechaCadena and Fecha2.FechaCadena.
        reporte.SetDataSource(informe.infEtiquetas(Me.Label6.Text, Me.Label10.Text, Me.Label13.Text, Me.Label12.Text,
                                               Me.Label19.Text, Me.Label18.Text, Me.Label8.Text, Me.Label7.Text,
                                               Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena,
                                               Me.Label29.Text, Me.Label30.Text, Me.Label24.Text, Me.Label21.Text,
                                               Me.Label27.Text, Me.Label28.Text, 0, condicion, _
                                               orden, OrdenNum, CByte(tipo)))

        ' The viewer is maximized and shown non-modally, so this form stays usable while the
        ' report is open.
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

        '*****************************
    End Sub


    '*****************************
    '*****************************
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' Rubro boxes look up NUMRUBROCLIENTE in RUBROCLIENTE; their labels Label24 and Label21
        ' are passed to the report in that order.
        Call Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE",
                                             "DESRUBROCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE",
                                             "DESRUBROCLIENTE", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Start of the rubro range; Enter goes to TextBox9 and a lookup fills Label24.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox9.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                             '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' End of the rubro range; Enter goes to Fecha1, the first date, and a lookup fills Label21.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then Fecha1.Focus()
        '***********************************
        If KeyAscii = 42 Then 'asterisco'
            Call Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If                                 '*************'
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Down from the last rubro box goes to Fecha1, and Up goes back to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox10.Focus() : e.Handled = True
            Case Keys.Down : Fecha1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox10 returns to TextBox7, the end of the collector range, linking the rubro
    ''' boxes into the arrow chain.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus() : e.Handled = True
            Case Keys.Down : TextBox9.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Only the client boxes select their text on focus, so typing replaces the old number instead
    ''' of appending to it; an empty box is left as is.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox2.GotFocus, _
 TextBox17.GotFocus, TextBox18.GotFocus, TextBox19.GotFocus
        Dim caja As TextBox = CType(sender, TextBox)
        If caja.Text.Length > 0 Then caja.SelectAll()
    End Sub

    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged, Fecha1.TextChanged
        ' These calls on sender are late-bound and assume a control with SelectionStart and
        ' Select. When typing leaves the caret at 2, the two characters from 3 are selected, and
        ' at 5 the four from 6, so input moves field by field through segments of 2, 2 and 4
        ' characters split by separators at positions 2 and 5.
        Dim SelStart As String = sender.SelectionStart
        Select Case SelStart
            Case 2 : sender.Select(3, 2)
            Case 5 : sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus, Fecha1.GotFocus
        ' Focus starts with the first two-character segment selected so typing overwrites it, and
        ' Fecha_TextChanged then moves the selection on.
        sender.Select(0, 2)
    End Sub


End Class
End Namespace
