' Collects range filters for a pending-invoice report, turns part of them into a SQL condition
' string and hands that string to the report builder. It also passes the description labels filled
' by the lookups, then opens the result in a viewer. Load runs Texto, Limpiar, AsignarEventos and
' Configuraciones in that order. The Mostrar button runs Validaciones, ArmarCondicion and
' infRangoFacPendientes in that order, and they share the condicion field. The code and invoice
' boxes offer a '*' lookup that fills their Tag and Text, and Enter and the arrow keys move focus
' along fixed chains. The gradient colours and maximized state are read from, and written back to,
' an XML file beside the assembly.
Namespace Stock
''' <summary>
''' Filter form for the pending-invoice report. It collects ranges, builds the SQL condition text
''' and opens the report in a viewer. It also paints its own gradient background and keeps its
''' window state and colours in ElriVo.xml.
''' </summary>
Partial Public Class RangoFacPendientes
    Inherits System.Windows.Forms.Form

    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona, DtZona2 As System.Data.DataTable
    Dim newRow1 As System.Data.DataRow
    Dim i, tipo As Integer
    ''' <summary>
    ''' condicion is rebuilt from empty by each ArmarCondicion call and read by
    ''' infRangoFacPendientes right after it. orden is set to empty just before each report call.
    ''' </summary>
    Dim condicion, orden As String

#Region "Pintando el formulario"

    'Variables, propiedades y métodos privados para manipular
    'y dar estilo a nuestro formulario
    Private Color1, Color2 As String

    'Cuando el usuario cambie el color en el control Colorpicker, el método
    'ColorChanged permanecerá a la escucha.
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged
        ' Refresh repaints at once with the new colours, because OnPaintBackground reads the two
        ' pickers directly and not these fields.
        Refresh()

        'Guardo el nombre de los colores escogidos
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    'Pintamos el fondo del formulario con un degradado creado por código.
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' aBr is declared outside the Try so that Finally can reach it. If the brush constructor
        ' throws, aBr stays Nothing, which is why the Nothing check guards the Dispose.
        Dim aBr As Brush
        Try
            ' ForwardDiagonal blends from the top-left corner to the bottom-right one.
            ' LinearGradientBrush rejects a rectangle of zero width or height, as when the form is
            ' minimized, and the empty Catch then skips painting for that pass. The base
            ' OnPaintBackground is never called, so the gradient is the whole background.
            aBr = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(aBr, ClientRectangle)
        Catch
        Finally
            If Not (aBr Is Nothing) Then
                aBr.Dispose()
            End If
        End Try
    End Sub


    'Redibujamos el formulario al cambiar su tamaño
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched over the whole ClientRectangle. A resize therefore changes
        ' every pixel of it, not only the newly exposed area, so the full form is repainted.
        Me.Refresh()
    End Sub

    'Carga el estado de la ventana y los colores del degradado guardados
    Private Sub Configuraciones()
        ' Settings live in ElriVo.xml next to the running assembly, as add elements under
        ' configuration/Usuario keyed by the form name. XmlDocument.Load throws if the file is
        ' missing, which stops the Load event.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Asm.Location
        Dim Path As String = Ruta
        ' GetDirectoryName drops the file name from the assembly path. The settings file is then
        ' looked up in the same folder as the executable, wherever it was started from.
        Path = System.IO.Path.GetDirectoryName(Ruta)

        Dim file As New System.IO.FileInfo(Path & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(file.FullName)
        Dim nodo As System.Xml.XmlNode
        ' Item returns Nothing when configuration or Usuario is absent, and the loop then throws
        ' before any setting is applied. For Each walks the child nodes of Usuario in document
        ' order, so a later duplicate key overrides an earlier one.
        For Each nodo In xmlDoc.Item("configuration").Item("Usuario")


            ' Comment and text nodes inside Usuario have other names, so this test skips them.
            ' Only add elements are read, and each one must carry key and value attributes, or
            ' GetNamedItem returns Nothing and the Value access throws.
            If nodo.Name = "add" Then

                ' For a form whose Name is RangoFacPendientes, the three keys looked for are
                ' RangoFacPendientes, RangoFacPendientesColor1 and RangoFacPendientesColor2.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes the form. Any other value, including "0"
                    ' or an empty one, leaves it at Normal.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 drives the top-left picker and Color2 the bottom-right one. These are
                    ' the same keys that _Closing writes.
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Reloads the file from disk instead of reusing the document from Configuraciones. Entries for
    ''' other forms changed in the meantime are therefore kept, and only this form's three keys are
    ''' overwritten.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Asm.Location
        Dim Path As String = Ruta
        Path = System.IO.Path.GetDirectoryName(Ruta)

        Dim file As New System.IO.FileInfo(Path & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(file.FullName)
        Dim nodo As System.Xml.XmlNode
        For Each nodo In xmlDoc.Item("configuration").Item("Usuario")

            If nodo.Name = "add" Then
                ' Only add entries already present are updated. No new entry is created, so a key
                ' missing from the file is never stored by this form.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized and Normal both store "0". On the next load, Configuraciones
                    ' treats "0" as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else : nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 and Color2 are still Nothing here if the colour picker handler never
                    ' ran during this session.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        ' Save rewrites the whole file with the edited attributes. An exception from Load or Save
        ' leaves this handler without saving anything.
        xmlDoc.Save(file.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto, not through Handles. Character 27 is Escape, which
    ''' closes the form and so runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Cursores"

    ''' <summary>
    ''' Puts every filter back to its starting state: range boxes and labels empty, invoice boxes
    ''' empty, amounts reset, the due-date radio selected and both dates set to today. Focus then
    ''' goes to the first date, which starts the Enter chain.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = "" : TextBox2.Text = ""
        Label6.Text = "" : Label10.Text = ""
        TextBox4.Text = "" : TextBox3.Text = ""
        Label8.Text = "" : Label7.Text = ""
        TextBox6.Text = "" : TextBox5.Text = ""
        Label13.Text = "" : Label12.Text = ""
        TextBox8.Text = "" : TextBox7.Text = ""
        Label19.Text = "" : Label18.Text = ""
        TextBox10.Text = "" : TextBox9.Text = "" : Label21.Text = "" : Label24.Text = ""
        TextBox11.Text = "" : TextBox12.Text = "" : Label27.Text = "" : Label28.Text = ""
        TextBox13.Text = "" : TextBox14.Text = "" : Label29.Text = "" : Label30.Text = ""
        TextBox15.Text = "" : TextBox16.Text = "" : Label31.Text = "" : Label32.Text = ""
        txtDesdeFactura.Text = ""
        txtHastaFactura.Text = ""
        ' ArmarCondicion calls CDec on these boxes' Text, so whatever this call leaves in them
        ' must parse as a number.
        txtDesdeMonto.TextoSQL(0)
        txtHastaMonto.TextoSQL(0)
        RadioButton1.Checked = True

        ' ResetText runs before Text is assigned, so each date control starts from its empty
        ' state. ToShortDateString formats today's date in the current culture.
        Fecha1.ResetText() : Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString : Fecha2.Text = Now.ToShortDateString

        FlatRadioButton9.Checked = True
        FlatRadioButton4.Checked = True
        txtDesdeMonto.TextoSQL(0)
        txtHastaMonto.TextoSQL(0)
        ' chkTodos is set here but is not read by ArmarCondicion or infRangoFacPendientes.
        chkTodos.Checked = True
        Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips and attaches the Escape handler. AddHandler adds a new
    ''' subscription on every call, so this runs once, from _Load.
    ''' </summary>
    Private Sub Texto()
        ' Both tables are created empty under the name ZONA. Nothing below fills or reads them.
        dtZona = New System.Data.DataTable("ZONA")
        DtZona2 = New System.Data.DataTable("ZONA")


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

        ' The form's own KeyPress event is used, so Salir fires for keys that reach the form
        ' itself.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Texto runs before Limpiar so captions exist before fields are reset. Configuraciones comes
    ''' last so the stored window state and colours override designer defaults. If the XML file is
    ''' missing, the exception from Configuraciones stops the handler before Fecha1 gets focus.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call AsignarEventos(Me)
        Configuraciones()
        Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' The order matters: infRangoFacPendientes reads condicion, which only ArmarCondicion sets. If
    ''' Validaciones returns False, condicion keeps whatever the previous run left in it.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = False Then Exit Sub
        Call ArmarCondicion()
        Call infRangoFacPendientes()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Shared pattern of the code boxes. A character not found in StringCadena becomes 0 and is
    ''' discarded through e.Handled. Enter moves focus on, here to txtDesdeMonto. '*' opens a
    ''' lookup, but only when StringCadena contains '*'; otherwise it is discarded first. A non-zero
    ''' Campo_clave_tablas means a row was picked: Tag gets its key and Text its number.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter keeps KeyAscii at 13, so e.Handled stays False and the character still reaches
            ' the box after focus has moved.
            If KeyAscii = 13 Then txtDesdeMonto.Focus()
        End If
        If KeyAscii = 42 Then
            ' The lookup runs over CIUDAD, although its title speaks of a zone. Its number goes
            ' into TextBox1, which is the only city filter that ArmarCondicion turns into SQL.
            MdBuscador.Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona Imp", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                ' Unlike the other boxes, the label here is fetched again by key through
                ' Descripcion_Tabla, instead of being taken from Campo_descripcion_tablas.
                Label6.Text = funcion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            ' Setting KeyAscii to 0 after the lookup stops the '*' itself from being typed into
            ' the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Client lookup. It shows extra columns for first name, document number, RUC and entry date.
    ''' Enter continues to TextBox13.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox13.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                ' The label gets the trimmed surname and first name joined by a space. The same
                ' expression is used in TextBox2_Validated.
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the zone range. The lookup runs over ZONA, the label takes the description returned
    ''' by the lookup, and Enter goes to TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox14.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox13.Tag = MdBuscador.Campo_clave_tablas
                TextBox13.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the zone range. Same lookup as TextBox13; Enter goes on to the city range.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox14.Tag = MdBuscador.Campo_clave_tablas
                TextBox14.Text = MdBuscador.Campo_numero_tablas
                Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the city range, over CIUDAD. Its label text reaches the report builder, but this
    ''' box is not used in condicion.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox16.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox15.Tag = MdBuscador.Campo_clave_tablas
                TextBox15.Text = MdBuscador.Campo_numero_tablas
                Label31.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the city range. Enter leaves the city boxes for the client-type range at TextBox4.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox16.Tag = MdBuscador.Campo_clave_tablas
                TextBox16.Text = MdBuscador.Campo_numero_tablas
                Label32.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the client-type range over TIPOCLIENTE. Enter goes to TextBox3.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label8.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the client-type range. Enter goes on to the price-list range at TextBox11.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the price-list range over TIPOLISTA. Enter goes to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox11.Tag = MdBuscador.Campo_clave_tablas
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label27.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the price-list range. Enter goes on to the seller range at TextBox6.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox12.Tag = MdBuscador.Campo_clave_tablas
                TextBox12.Text = MdBuscador.Campo_numero_tablas
                Label28.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the seller range over VENDEDOR. Enter goes to TextBox5.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label13.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the seller range. Enter goes on to the collector range at TextBox8.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label12.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the collector range over COBRADOR. Together with TextBox7, this is the pair that
    ''' Validaciones checks and ArmarCondicion turns into a NUMCOBRADOR condition.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the collector range. Enter wraps back to TextBox1, so the Enter chain of the code
    ''' boxes forms a loop with no exit to the button.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date boxes have no character whitelist, so typed characters go to the control unchanged. '*'
    ''' shows the control's own Mensaje text, and Enter moves on to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje((Fecha1.Mensaje), Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Enter after the end date goes to TextBox8, the first collector box.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje((Fecha2.Mensaje), Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Arrow navigation. Down and Up move to the next or previous box in a fixed chain, and setting
    ''' e.Handled keeps the arrow from also acting inside the box. From TextBox1, Up goes back to
    ''' TextBox7 and Down leaves for the amount boxes.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus() : e.Handled = True
            Case Keys.Down
                txtDesdeMonto.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from TextBox2 starts the downward chain 13, 14, 15, 16, 4, 3, 11, 12, 6, 5, 8, 7 and
    ''' then TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus() : e.Handled = True
            Case Keys.Down
                TextBox13.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus() : e.Handled = True
            Case Keys.Down
                TextBox14.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus() : e.Handled = True
            Case Keys.Down
                TextBox15.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus() : e.Handled = True
            Case Keys.Down
                TextBox16.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus() : e.Handled = True
            Case Keys.Down
                TextBox4.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus() : e.Handled = True
            Case Keys.Down
                TextBox3.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus() : e.Handled = True
            Case Keys.Down
                TextBox11.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus() : e.Handled = True
            Case Keys.Down
                TextBox12.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus() : e.Handled = True
            Case Keys.Down
                TextBox6.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus() : e.Handled = True
            Case Keys.Down
                TextBox5.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus() : e.Handled = True
            Case Keys.Down
                TextBox8.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox8 leaves the code boxes for the end date, matching the Enter path from
    ''' Fecha2.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus() : e.Handled = True
            Case Keys.Down
                TextBox7.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus() : e.Handled = True
            Case Keys.Down
                TextBox1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the start date jumps to TextBox7, the last box of the collector range.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus() : e.Handled = True
            Case Keys.Down
                Fecha2.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus() : e.Handled = True
            Case Keys.Down
                TextBox8.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the box, descripcion_rango receives the box, its label, the number column, the
    ''' table, the description column and EmpCodigo. Its returned text goes to Mensaje. Each
    ''' Validated handler below follows this shape with its own table.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' The description expression matches the client lookup in TextBox2_KeyPress, so the label
    ''' reads the same whichever way it was filled.
    ''' </summary>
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
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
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
    ''' Shows whatever message the date control reports after validation. The same holds for Fecha2
    ''' below.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

#End Region

#Region "Validaciones y Condicion"
    ''' <summary>
    ''' Only the collector pair TextBox8/TextBox7 is checked, and only when both hold text. The
    ''' comparison is between the strings, as ArmarCondicion compares them. Returning False stops
    ''' cmdMostrar_Click before any SQL is built.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            ' The comparison is between strings. Mensaje shows the warning, and focus returns to
            ' the end box so it can be corrected.
            If TextBox7.Text < TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox7.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Every fragment starts with "AND " and ends with a space, so any subset joins into one
    ''' string, and an untouched form yields an empty one. Typed values are quoted with single
    ''' quotes doubled. Only TextBox1, the collector pair, the invoice pair, the amounts and the
    ''' dates end up here; the other ranges reach the report only through their label text.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 Then
            ' Exact match on the city number, compared as a quoted string.
            condicion = condicion + "AND CU.NUMCIUDAD = '" & TextBox1.Text.Replace("'", "''") & "' "
        End If
        ' Collector range: both ends give >= and <=, only the start gives >=, only the end gives
        ' <=. Exactly one of the three tests can match, and empty boxes add nothing.
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion + "AND CO.NUMCOBRADOR >= '" & TextBox8.Text.Replace("'", "''") & "' AND CO.NUMCOBRADOR <= '" & TextBox7.Text.Replace("'", "''") & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then
            condicion = condicion + "AND CO.NUMCOBRADOR >= '" & TextBox8.Text.Replace("'", "''") & "' "
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion + "AND CO.NUMCOBRADOR <= '" & TextBox7.Text.Replace("'", "''") & "' "
        End If


        ' Invoice range, built with the same three cases as the collector range but on the sale
        ' number.
        If txtDesdeFactura.Text.Length <> 0 And txtHastaFactura.Text.Length <> 0 Then
            condicion = condicion + "AND v.NUMVENTA >= '" & txtDesdeFactura.Text.Replace("'", "''") & "' AND V.NUMVENTA <= '" & txtHastaFactura.Text.Replace("'", "''") & "' "
        End If
        If txtDesdeFactura.Text.Length <> 0 And txtHastaFactura.Text.Length = 0 Then
            condicion = condicion + "AND V.NUMVENTA >= '" & txtDesdeFactura.Text.Replace("'", "''") & "' "
        End If
        If txtDesdeFactura.Text.Length = 0 And txtHastaFactura.Text.Length <> 0 Then
            condicion = condicion + "AND V.NUMVENTA <= '" & txtHastaFactura.Text.Replace("'", "''") & "' "
        End If
        Dim ValorRet As String
        Dim Todos As Boolean
        Dim TotalGralConIva As String

        ' With no numeric radio checked, ValorRet stays "1", so the formula keeps the full
        ' TOTALIVA.
        ValorRet = "1"
        Todos = False
        ' The loop variable is typed RadioButton, so any other kind of control inside
        ' gpxPorcentajeRetención makes the cast throw. Only one radio in the group is checked at a
        ' time, so at most one branch takes effect.
        For Each ctlFormControl As RadioButton In gpxPorcentajeRetención.Controls
            If IsNumeric(ctlFormControl.Tag) And ctlFormControl.Checked = True Then
                ' Worked case: a Tag of 30 gives 1 - 0.3 = 0.7. Under a culture with a comma
                ' decimal separator, CStr gives "0,7", and the replaces turn that into "0.7" for
                ' SQL.
                ValorRet = CStr(1 - (ctlFormControl.Tag / 100)).Replace(".", "").Replace(",", ".")
                Todos = False
            ElseIf Not IsNumeric(ctlFormControl.Tag) And ctlFormControl.Checked = True Then
                Todos = True
            End If
        Next

        ' Total with only the kept share of IVA, rounded to whole units. Worked case: TOTALIVA
        ' 1000 with ValorRet 0.7 gives 700; adding TOTALGRAVADA 10000 and zero exento and
        ' descuento gives 10700.
        TotalGralConIva = "(ROUND((V.TOTALIVA * (" & ValorRet & ")),0) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO)"

        ' Converts a typed amount from dot thousands and comma decimals to SQL form. Worked case:
        ' "1.500,50" becomes "1500,50" and then "1500.50".
        Dim DesdeMonto As String = TextoLiteral(txtDesdeMonto.Text.Replace(".", "").Replace(",", "."))
        Dim HastaMonto As String = TextoLiteral(txtHastaMonto.Text.Replace(".", "").Replace(",", "."))

        ' The amount filter depends on which bounds are positive: both, only the start, or only
        ' the end. If both are zero, no amount condition is added, and negative values also match
        ' none of the three tests. CDec throws when the box text is not a number.
        If CDec(txtDesdeMonto.Text) > 0 And CDec(txtHastaMonto.Text) > 0 Then
            If Todos = True Then
                condicion = condicion & "AND ((((V.TOTALIVA * (1)) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) " & _
                            " >= '" & DesdeMonto & "' AND " & _
                            "((V.TOTALIVA * (1)) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) " & _
                            " <= '" & DesdeMonto & "') or " & vbNewLine & _
                            "((ROUND((V.TOTALIVA * (0.7)),0) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) >= '" & _
                            DesdeMonto & "' AND" & _
                            " (ROUND((V.TOTALIVA * (0.7)),0) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) " & _
                            "<= '" & DesdeMonto & "')  OR " & vbNewLine & _
                            "((V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) >= '" & _
                            DesdeMonto & "' AND" & _
                            " (V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) " & _
                            "<= '" & DesdeMonto & "')  OR " & vbNewLine & _
                            "(ROUND((V.TOTALIVA * (0.3)),0) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO)  >= '" & _
                            DesdeMonto & "' AND " & _
                            "(ROUND((V.TOTALIVA * (0.3)),0) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO)  <= '" & DesdeMonto & "') " & _
                            ""

            Else
                ' Worked case: ValorRet 0.7, Desde 1000 and Hasta 5000 give a between test on the
                ' rounded 0.7-IVA total, with both amounts quoted.
                condicion = condicion & "AND " & TotalGralConIva & " >= '" & DesdeMonto & "' AND " & TotalGralConIva & " <= '" & HastaMonto & "' "
            End If
        End If
        If txtDesdeMonto.Text > 0 And CDec(txtHastaMonto.Text) = 0 Then
            If Todos = False Then
                condicion = condicion & "AND " & TotalGralConIva & " >= '" & DesdeMonto & "' "
            Else
                condicion = condicion & "AND (((V.TOTALIVA * (1)) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) " & _
                    " >= '" & DesdeMonto & "' or " & vbNewLine & _
                    "((ROUND((V.TOTALIVA * (0.7)),0) " & _
                    " + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) >= '" & _
                    DesdeMonto & "' OR " & vbNewLine & _
                    "(V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) >= '" & _
                    DesdeMonto & "' OR " & vbNewLine & _
                    "(ROUND((V.TOTALIVA * (0.3)),0)" & _
                    " + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) " & _
                    " >= '" & DesdeMonto & "') "
            End If
        End If

        If CDec(txtDesdeMonto.Text) = 0 And CDec(txtHastaMonto.Text) > 0 Then

            If Todos = False Then
                condicion = condicion & "AND " & TotalGralConIva & " <= '" & HastaMonto & "' "
            Else
                condicion = condicion & "AND (((V.TOTALIVA * (1)) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) " & _
                    " <= '" & DesdeMonto & "' or " & vbNewLine & _
                    "((ROUND((V.TOTALIVA * (0.7)),0)" & _
                    "+ V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) <= '" & _
                    DesdeMonto & "' OR " & vbNewLine & _
                    "(V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) <= '" & _
                    DesdeMonto & "' OR " & vbNewLine & _
                    "((ROUND((V.TOTALIVA * (0.3)),0) + V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) " & _
                    " <= '" & DesdeMonto & "') "
            End If
        End If

        ' FechaCadena is quoted as is, so its format must be one that SQL CAST to DATETIME
        ' accepts.
        Dim FechaDesde As String = TextoLiteral(Fecha1.FechaCadena)
        Dim FechaHasta As String = TextoLiteral(Fecha2.FechaCadena)

        ' RadioButton1, whose caption reads Fecha Vencimiento, filters on FC.FECHAVCTO; otherwise
        ' the filter uses V.FECHAVENTA. The 00:00:00 and 23:59:59 times make both ends inclusive
        ' by whole days, so equal start and end dates select that full day.
        If RadioButton1.Checked = True Then
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                condicion = condicion + "AND FC.FECHAVCTO  >= CAST('" + FechaDesde + " 00:00:00 ' AS DATETIME) AND CAST(FC.FECHAVCTO AS DATETIME) <= CAST('" + FechaHasta + " 23:59:59 ' AS DATETIME) "
            End If
            ' With only the start date given, the range stays open at the end; the next test
            ' handles only an end date. Empty dates add nothing.
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                condicion = condicion + "AND FC.FECHAVCTO >= CAST('" + FechaDesde + " 00:00:00 ' AS DATETIME) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                condicion = condicion + "AND FC.FECHAVCTO <= CAST('" + FechaHasta + " 23:59:59 ' AS DATETIME) "
            End If

        Else
            ' Same three cases as above, applied to the sale date.
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                condicion = condicion + "AND V.FECHAVENTA >= CAST('" + FechaDesde + " 00:00:00 ' AS DATETIME) AND CAST(V.FECHAVENTA AS DATETIME) <= CAST('" + FechaHasta + " 23:59:59 ' AS DATETIME) "
            End If
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                condicion = condicion + "AND V.FECHAVENTA >= CAST('" + FechaDesde + " 00:00:00 ' AS DATETIME) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                condicion = condicion + "AND V.FECHAVENTA <= CAST('" + FechaHasta + " 23:59:59 ' AS DATETIME) "
            End If
        End If
    End Sub

    'Duplica las comillas simples para usar el valor dentro de un literal SQL
    Private Function TextoLiteral(ByVal valor As String) As String
        ' Doubling single quotes keeps the value inside one SQL literal; for example a'b becomes
        ' a''b.
        Return Microsoft.VisualBasic.Strings.Replace(valor, "'", "''")
    End Function

#End Region

#Region "Informe"

    ''' <summary>
    ''' Creates a fresh viewer and report on each call, so pressing Mostrar again opens another
    ''' window instead of reusing the first. condicion must already be built by ArmarCondicion.
    ''' </summary>
    Private Sub infRangoFacPendientes()

        Ver = New VerInformes
        reporte = New Reportes.infConsultaFacPendientes

        orden = ""
        ' The arguments are positional. Most are description labels rather than code boxes, so the
        ' report builder receives texts such as the collector and zone names. Their order must
        ' match the report builder's parameter list exactly.
        reporte.SetDataSource(informe.infRangoFacPendientes(Label6.Text, Label10.Text, Label13.Text, Label12.Text, _
            Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, _
            Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo, chkZonaPorCliente.Checked))


        ' The group tree is hidden, the report is bound as ReportSource, and the viewer opens
        ' maximized. Show does not block, so this form stays usable while the report is open.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Ver.Show()
    End Sub
#End Region

#Region "Válidacion/Descripcion de Datos"

    ''' <summary>
    ''' Customer-category range: TextBox10 is the start and TextBox9 the end. Their labels, Label24
    ''' and Label21, are passed to the report builder.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Same keystroke pattern as the other code boxes, over RUBROCLIENTE. Enter goes to TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox10.Tag = MdBuscador.Campo_clave_tablas
                TextBox10.Text = MdBuscador.Campo_numero_tablas
                Label24.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter after the end of the category range goes to the start date.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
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
                TextBox10.Focus() : e.Handled = True
            Case Keys.Down
                Fecha1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox10 goes to TextBox7, as Up from Fecha1 does, and Down runs through TextBox9
    ''' to Fecha1.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus() : e.Handled = True
            Case Keys.Down
                TextBox9.Focus() : e.Handled = True
        End Select
    End Sub

#End Region

#Region "Auto seleccionar casilla con el gotFocus"
    ''' <summary>
    ''' Selecting the whole text on focus lets a new code replace the old one when typed. It applies
    ''' only to TextBox1, TextBox7 and TextBox8, and only when they hold text.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox7.GotFocus, TextBox8.GotFocus
        Dim text As TextBox
        text = CType(sender, TextBox)

        If text.Text.Length > 0 Then
            text.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Moves the selection to the next date segment as typing advances. With the caret at 2 it
    ''' selects 2 characters from 3; at 5 it selects 4 from 6. Worked case: after two digits, one
    ''' separator and two more digits, the last four characters are selected. sender is late-bound,
    ''' so this relies on both controls exposing SelectionStart and Select.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged, Fecha1.TextChanged
        Dim l As String = sender.SelectionStart
        Select Case l
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    ''' <summary>
    ''' Focus always starts on the first two characters, the first segment of the date.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus, Fecha1.GotFocus
        sender.Select(0, 2)
    End Sub

    ''' <summary>
    ''' Arrow chain of the amount and invoice boxes. Up from txtDesdeFactura goes to txtDesdeMonto,
    ''' and Down goes to txtHastaFactura and then to Fecha1.
    ''' </summary>
    Private Sub txtDesdeFactura_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeFactura.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeMonto.Focus() : e.Handled = True
            Case Keys.Down
                txtHastaFactura.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub txtHastaFactura_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaFactura.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeFactura.Focus() : e.Handled = True
            Case Keys.Down
                Fecha1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub txtDesdeMonto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeMonto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus() : e.Handled = True
            Case Keys.Down
                txtHastaMonto.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from txtHastaMonto goes to txtDesdeFactura and Down returns to txtDesdeMonto, so the
    ''' arrows here do not follow the Enter order.
    ''' </summary>
    Private Sub txtHastaMonto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaMonto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeFactura.Focus() : e.Handled = True
            Case Keys.Down
                txtDesdeMonto.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Invoice-number boxes filter typed characters with NumCadena instead of StringCadena. '*'
    ''' opens a sales lookup joined to clients, showing the client number and name, the sale date
    ''' and the total cast to float. The extra filter text is "MODALIDADPAGO = 1 AND V.CODEMPRESA=".
    ''' Only Tag and Text are filled, since no label belongs to these boxes. Enter goes to the
    ''' Mostrar button.
    ''' </summary>
    Private Sub txtHastaFactura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaFactura.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(NumCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENTAS V JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE", _
                "RTRIM(NUMCLIENTE) + ' - ' + RTRIM(NOMBRE) + ' ' +RTRIM(APELLIDO)", _
                "CODVENTA", "NUMVENTA", "Buscar Venta", "MODALIDADPAGO = 1 AND V.CODEMPRESA=", "", "", _
                "FECHAVENTA", "Fecha de Venta", _
                "cast((TOTALGRAVADA + TOTALIVA+ TOTALEXENTA - TOTALDESCUENTO)as float)", "Importe Total", _
                "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txtHastaFactura.Tag = MdBuscador.Campo_clave_tablas
                txtHastaFactura.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as txtHastaFactura. Enter goes on to the end invoice box.
    ''' </summary>
    Private Sub txtDesdeFactura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeFactura.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(NumCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtHastaFactura.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENTAS V JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE", _
                "RTRIM(NUMCLIENTE) + ' - ' + RTRIM(NOMBRE) + ' ' +RTRIM(APELLIDO)", _
                "CODVENTA", "NUMVENTA", "Buscar Venta", "MODALIDADPAGO = 1 AND V.CODEMPRESA=", "", "", _
                "FECHAVENTA", "Fecha de Venta", _
                "cast((TOTALGRAVADA + TOTALIVA+ TOTALEXENTA - TOTALDESCUENTO)as float)", "Importe Total", _
                "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txtDesdeFactura.Tag = MdBuscador.Campo_clave_tablas
                txtDesdeFactura.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only Enter is handled: it moves focus and is then discarded, so the amount control never
    ''' receives it. Every other character is left to the control.
    ''' </summary>
    Private Sub txtHastaMonto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaMonto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtDesdeFactura.Focus()
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the start amount to the end amount; all other keys pass through untouched.
    ''' </summary>
    Private Sub txtDesdeMonto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeMonto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtHastaMonto.Focus()
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

End Class
End Namespace
