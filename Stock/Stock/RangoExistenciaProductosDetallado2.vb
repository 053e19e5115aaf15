' Runs a detailed stock-existence report window. The user fills pairs of from/to boxes for branch,
' product, provider, business line, three product groupings and entry date, then picks an
' existence sign and a sort order. The form then either shows a printable report in a viewer or
' exports a sheet to Excel. Both buttons follow the same order: Validaciones rejects inverted
' ranges, ArmarCondicion and ArmarOrden rebuild the shared condicion and orden fields, and only
' then is informe.infRangoExistenciaDetallado2 called with them. Each code box follows one
' pattern: KeyPress filters characters and opens a '*' lookup, KeyDown moves focus with the arrow
' keys, and Validated describes the typed code. Window state and the two gradient colours are read
' from ElriVo.xml on load and written back on close.
Imports System.Xml
Namespace Stock
Partial Public Class RangoExistenciaProductosDetallado2
    Dim i As Integer
    ''' <summary>
    ''' SQL filter text, rebuilt from scratch by ArmarCondicion before each report or export. Both
    ''' report paths pass it unchanged to infRangoExistenciaDetallado2.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort fragment set by ArmarOrden. It is an empty string when no sort item is selected.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Passed unchanged as an argument by both the printable and the Excel report paths.
    ''' </summary>
    Dim tipo As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names captured by ColorChanged and written back to ElriVo.xml by _Closing. Both stay
    ''' Nothing until the first ColorChanged event runs.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Holds the dataset produced by the last Excel export.
    ''' </summary>
    Dim ds As New DataSet

    ''' <summary>
    ''' Both colour pickers share this handler. Refresh repaints the gradient with the new colours,
    ''' then the colour names are stored so _Closing can save them under the form's Color1 and
    ''' Color2 keys.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient instead of a solid background.
    ''' ForwardDiagonal runs from TopLeftColor at the top-left corner to BottomRightColor at the
    ''' bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            Try
                ' Any drawing error is swallowed, so a failed gradient just leaves the background
                ' unpainted. For example, a zero-sized client area while minimised makes the
                ' LinearGradientBrush constructor throw.
                brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            ' The Finally runs even after a swallowed error, so a brush that was created is
            ' released on every path. The brush stays Nothing when its construction failed.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from the client rectangle, so a resize forces a full repaint. This
    ''' keeps the whole background matched to the new size rather than repainting only the newly
    ''' exposed strips.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. Under configuration/Usuario, an add entry
    ''' keyed by the form's Name sets the window state ("1" maximised, anything else normal).
    ''' Entries keyed Name &amp; "Color1" and Name &amp; "Color2" set the gradient colours by colour
    ''' name.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As String = asm.Location
        Dim archivonom As String = archivo
        ' The settings file is found in the directory of the executing assembly, not in the
        ' current working directory.
        archivonom = System.IO.Path.GetDirectoryName(archivo)
        Dim fi As New System.IO.FileInfo(archivonom & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument()
        Dim node As Xml.XmlNode
        ' With no resolver, DTDs or external entities referenced by the file are not fetched while
        ' loading.
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        ' A missing file throws from Load. If the configuration or Usuario element is missing, the
        ' indexer yields Nothing and the For Each throws. None of this is caught here, so _Load
        ' stops at this last step.
        For Each node In doc("configuration")("Usuario")
            ' Child nodes other than add elements, such as XML comments, are skipped. An add
            ' element without a key or value attribute makes GetNamedItem return Nothing, and the
            ' .Value access then throws.
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The three key tests are separate Ifs, not ElseIf, so every entry is checked
                ' against all three keys. For a form named Frm the keys are Frm, FrmColor1 and
                ' FrmColor2.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next node
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the same file, overwrites the values of matching add
    ''' entries in memory and saves the document back. Only entries that already exist are updated:
    ''' no entry is created for a form that is missing from the file. A failure to load propagates
    ''' out of the Closing event.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As String = asm.Location
        Dim archivonom As String = archivo
        archivonom = System.IO.Path.GetDirectoryName(archivo)
        Dim fi As New System.IO.FileInfo(archivonom & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument()
        Dim node As Xml.XmlNode
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Stored as "1" or "0", the values Configuraciones reads back. A minimised
                    ' window is saved as "0", so it reopens in normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' The value written is the Color.Name text captured by the last ColorChanged call.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next node
        ' Save writes the whole in-memory document back over the file it was loaded from.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto. Character 27 is Escape, and closing the form also
    ''' raises Closing, so the window settings are saved.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every code box and description label to empty, restores the date, combo and checkbox
    ''' defaults, and returns focus to the first branch box. It runs on load and from the Limpiar
    ''' button.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        TextBox12.Text = ""
        Label28.Text = ""
        TextBox13.Text = ""
        Label29.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        TextBox11.Text = ""
        TextBox14.Text = ""
        Label24.Text = ""
        Label25.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()
        ' After the reset, the upper date box holds today's short date and the lower date box is
        ' empty.
        Fecha2.Text = Now.ToShortDateString
        ' Resets the shared lookup result that the '*' handlers test after Buscar_Tabla returns.
        Campo_clave_tablas = 0
        Try
            ' cargarcombobox refills both combos, so these indices refer to its item order: 0 is
            ' CODIGO for the sort and 3 is CERO for the existence filter. Any error is discarded
            ' and the rest of the reset still runs.
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
            FlatComboBox1.SelectedIndex = 3
        Catch ex As Exception

        End Try

        ' FlatCheckBox1 to FlatCheckBox4 start checked and FlatCheckBox5 unchecked. When a report
        ' is built, the first four become 1/0 byte flags and FlatCheckBox5 is passed as a Boolean.
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = True
        FlatCheckBox4.Checked = True
        FlatCheckBox5.Checked = False

        RadioButton1.Checked = True
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Sets all captions in code. The three grouping levels take their names from PRODUCTO1,
    ''' PRODUCTO2 and PRODUCTO3, so the labels and checkboxes show whatever those hold.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label41.Text = "Desde Ingreso"
        Label43.Text = "Hasta Ingreso"
        Label45.Text = "Orden"
        Label22.Text = "Existencia"
        Label21.Text = "Desde Línea Negocio"
        Label23.Text = "Hasta Línea Negocio"
        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"
        Me.RadioButton1.Text = "Orden Alfabético"
        Me.RadioButton2.Text = "Orden Numerico"
        Me.GroupBox2.Text = "Corte por"
        Me.FlatCheckBox2.Text = PRODUCTO1
        Me.FlatCheckBox3.Text = PRODUCTO2
        Me.FlatCheckBox4.Text = PRODUCTO3

        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' Escape handling is wired here with AddHandler rather than Handles. It is attached once
        ' for each time the form loads.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters. Captions come first, then the defaults from Limpiar, then AsignarEventos,
    ''' and Configuraciones last so the saved window state and colours override the defaults. An
    ''' exception from Configuraciones ends the handler after the form is already filled.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(CType(Me, Object))
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Validation must pass before the builders run. The report call uses condicion and orden
        ' exactly as ArmarCondicion and ArmarOrden leave them.
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            infRangoExistenciaDetallado()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Lower product bound. Keys missing from StringCadena are swallowed, and Enter moves focus to
    ''' the upper product box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent, and KeyAscii = 0 marks the key as
        ' rejected. The '*' test below reads the updated KeyAscii, so the lookup opens only if
        ' StringCadena contains '*'.
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
        End If
        If KeyAscii = Asc("*") Then
            ' Opens the product lookup with extra search columns for the original code and the
            ' entry date, the date formatted with SQL Server style 103. A nonzero
            ' Campo_clave_tablas afterwards means a row was picked; its key goes to Tag, its
            ' number to Text and its description to the label.
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", _
            "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key means the '*' itself is never typed into the box.
            KeyAscii = 0
        End If

        ' Setting Handled stops the TextBox from inserting a rejected or consumed character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper product bound, with the same filtering and lookup as TextBox1. Enter continues to the
    ''' lower provider box, TextBox13.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox13.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", _
            "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the first product grouping. The lookup searches FAMILIA by NUMFAMILIA and
    ''' uses the PRODUCTO1 caption in its title.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox4.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the first grouping, with the same FAMILIA lookup. Enter continues to
    ''' TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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

    ''' <summary>
    ''' Lower bound of the second grouping. The lookup searches LINEA by NUMLINEA and uses the
    ''' PRODUCTO2 caption in its title.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox6.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the second grouping. Enter continues to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the third grouping. The lookup searches RUBRO by NUMRUBRO and uses the
    ''' PRODUCTO3 caption in its title.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox8.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the third grouping. Enter moves to the lower date box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower branch bound. Enter moves to the upper branch box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox10.Focus()
        End If
        If KeyAscii = Asc("*") Then
            ' The lookup filter limits the search to branches whose CODSUCURSALPERTENECE is null.
            ' The Validated handlers for the branch boxes add the same restriction.
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", " CODSUCURSALPERTENECE IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch bound. Enter continues to the lower product box, TextBox1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox1.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", " CODSUCURSALPERTENECE IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower business-line bound, looked up in LINEANEGOCIO by NUMLINEANEGOCIO. Enter moves to
    ''' TextBox14.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox14.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Linea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper business-line bound. Enter continues to TextBox3, the first grouping box.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
        End If
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Linea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then FlatComboBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the upper date box. '*' shows the date control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then Fecha2.Focus()


        If KeyAscii = Asc("*") Then
            Mensaje(Fecha1.Mensaje, Nothing)
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter jumps straight to the Mostrar button, skipping the remaining boxes.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then cmdMostrar.Focus()

        If KeyAscii = Asc("*") Then
            Mensaje(Fecha2.Mensaje, Nothing)
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' '*' resets the sort choice to the first item, CODIGO. Enter moves to the Mostrar button.
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then cmdMostrar.Focus()

        If KeyAscii = Asc("*") Then
            FlatComboBox3.SelectedIndex = 0
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' The Down arrow handlers chain the boxes into one cycle: TextBox9, TextBox10, TextBox1,
    ''' TextBox2, TextBox13, TextBox12, TextBox11, TextBox14, TextBox3 to TextBox8, Fecha1, Fecha2,
    ''' and back to TextBox9. Setting Handled keeps the arrow from also acting inside the control.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox13.Focus()
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Up from the first grouping box goes to the upper provider box, TextBox12.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox5.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox7.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox8.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Up from the first branch box wraps to the upper date box.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox10.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox14.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Fecha2.Focus()
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Down from the upper date box wraps to the first branch box, closing the cycle.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox9.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' When the user leaves the box, descripcion_rango receives the box, its description label, the
    ''' code column, the table, the description column and the EmpCodigo filter. Its result is shown
    ''' through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Grouping codes are checked against FAMILIA by NUMFAMILIA.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Second grouping codes are checked against LINEA by NUMLINEA.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' Third grouping codes are checked against RUBRO by NUMRUBRO.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' The filter argument is EmpCodigo followed by an extra AND clause, which limits the check
        ' to branches without a parent, as in the '*' lookup.
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo & " AND CODSUCURSALPERTENECE IS NULL "), Nothing)
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo & " AND CODSUCURSALPERTENECE IS NULL "), Nothing)
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' Business-line codes are checked against LINEANEGOCIO by NUMLINEANEGOCIO.
        Mensaje(funcion.descripcion_rango(TextBox11, Label24, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label25, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows the message the date control reports after it is edited.
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Checks each from/to pair only when both boxes have text. It stops at the first inverted
    ''' pair, shows a message and focuses the offending box. A one-sided or empty range always
    ''' passes, and equal bounds pass. Returns True when no pair is inverted.
    ''' </summary>
    Function Validaciones() As Boolean
        If (TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0) Then
            ' The < on two Strings compares text, not numbers, so codes are ordered character by
            ' character. For example, '0005' to '0012' passes, while 'B' to 'A' is rejected.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If (TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0) Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If (TextBox11.Text.Length <> 0 And TextBox14.Text.Length <> 0) Then
            If TextBox14.Text < TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox14.Focus()
                Return False
            End If
        End If
        If (TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0) Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If (TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0) Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If (TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0) Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                ' For the branch pair, focus goes to the lower box, TextBox9.
                TextBox9.Focus()
                Return False
            End If
        End If

        ' The provider pair runs the other way round: TextBox13 is the lower bound and TextBox12
        ' the upper, matching ArmarCondicion.
        If TextBox13.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox13.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If

        ' Dates are compared as DateTime values rather than as text, and only when both date
        ' strings are non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal: 12'A becomes
    ''' 12''A, which SQL Server reads back as 12'A. Nothing is returned as is, and concatenating it
    ''' with &amp; yields empty text.
    ''' </summary>
    Private Function ValorSql(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condicion from empty on every call, so filters from earlier runs never accumulate.
    ''' Every fragment starts with AND, so the text forms valid SQL only when appended after an
    ''' existing condition. The aliases P, F, LN, L, R, S and PR must exist in the query that
    ''' receives it.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        '--------------------------RANGO PRODUCTO--------------------------------------------------------'
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' For each pair, at most one of the three branches matches. Both bounds give a closed
            ' range, one bound gives an open-ended range, and neither adds nothing. For example,
            ' from '100' alone adds AND P.CODIGOBARRA >= '100'. The bounds are quoted, so SQL also
            ' compares them as strings.
            condicion += "AND P.CODIGOBARRA >= '" & ValorSql(Me.TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & ValorSql(Me.TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion += "AND P.CODIGOBARRA >= '" & ValorSql(Me.TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion += "AND P.CODIGOBARRA <= '" & ValorSql(Me.TextBox2.Text) & "' "
        End If
        '--------------------------RANGO LINEA1--------------------------------------------------------'
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion += "AND F.NUMFAMILIA >= '" & ValorSql(Me.TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & ValorSql(Me.TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion += "AND F.NUMFAMILIA >= '" & ValorSql(Me.TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion += "AND F.NUMFAMILIA <= '" & ValorSql(Me.TextBox4.Text) & "' "
        End If
        '--------------------------RANGO LINEA NEGOCIO--------------------------------------------------------'
        If TextBox11.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            condicion += "AND LN.NUMLINEANEGOCIO >= '" & ValorSql(Me.TextBox11.Text) & "' AND LN.NUMLINEANEGOCIO <= '" & ValorSql(Me.TextBox14.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condicion += "AND LN.NUMLINEANEGOCIO >= '" & ValorSql(Me.TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condicion += "AND LN.NUMLINEANEGOCIO <= '" & ValorSql(Me.TextBox14.Text) & "' "
        End If
        '--------------------------RANGO LINEA2--------------------------------------------------------'
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion += "AND L.NUMLINEA >= '" & ValorSql(Me.TextBox5.Text) & "' AND L.NUMLINEA <= '" & ValorSql(Me.TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion += "AND L.NUMLINEA >= '" & ValorSql(Me.TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion += "AND L.NUMLINEA <= '" & ValorSql(Me.TextBox6.Text) & "' "
        End If
        '--------------------------RANGO LINEA3-------------------------------------------------------- '
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion += "AND R.NUMRUBRO >= '" & ValorSql(Me.TextBox7.Text) & "' AND R.NUMRUBRO <= '" & ValorSql(Me.TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion += "AND R.NUMRUBRO >= '" & ValorSql(Me.TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion += "AND R.NUMRUBRO <= '" & ValorSql(Me.TextBox8.Text) & "' "
        End If
        '--------------------------RANGO SUCURSAL-------------------------------------------------------- '
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion += "AND S.NUMSUCURSAL >= '" & ValorSql(Me.TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & ValorSql(Me.TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion += "AND S.NUMSUCURSAL >= '" & ValorSql(Me.TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion += "AND S.NUMSUCURSAL <= '" & ValorSql(Me.TextBox10.Text) & "' "
        End If

        '---------------------------------------------------------------------------------------
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Times are appended so both end days are included whole: the lower date starts at
            ' 00:00:00 and the upper ends at 23:59:59. The date text is embedded as typed, so how
            ' CAST reads it depends on the server's date format settings.
            condicion += "AND P.FECHAINGRESO  >= CAST('" & ValorSql(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) AND P.FECHAINGRESO <= CAST('" & ValorSql(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion += "AND P.FECHAINGRESO >= CAST('" & ValorSql(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion += "AND P.FECHAINGRESO <= CAST('" & ValorSql(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If

        '-----------------ESTADO--------------------------'
        Select Case FlatComboBox1.Text
            Case "POSITIVO"
                condicion += " AND ISNULL(  (SELECT SUM(PSS.CANTIDAD) " & _
                  " FROM PRODUCTOSUCURSAL PSS " & _
                  " INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = PSS.CODSUCURSAL " & _
                  " WHERE(SUC.CODSUCURSALPERTENECE = S.CODSUCURSAL And SUC.ESTADO2 = 1) " & _
                  " AND PSS.CODPRODUCTO = P.CODPRODUCTO) ,0 )> 0 "
            Case "NEGATIVO"
                condicion += " AND ISNULL(  (SELECT SUM(PSS.CANTIDAD) " & _
                   " FROM PRODUCTOSUCURSAL PSS " & _
                   " INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = PSS.CODSUCURSAL " & _
                   " WHERE(SUC.CODSUCURSALPERTENECE = S.CODSUCURSAL And SUC.ESTADO2 = 1) " & _
                   " AND PSS.CODPRODUCTO = P.CODPRODUCTO) ,0 )< 0 "
            Case "CERO"
                ' Because of the ISNULL default, CERO also keeps products that have no stock rows
                ' at all.
                condicion += " AND ISNULL(  (SELECT SUM(PSS.CANTIDAD) " & _
                   " FROM PRODUCTOSUCURSAL PSS " & _
                   " INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = PSS.CODSUCURSAL " & _
                   " WHERE(SUC.CODSUCURSALPERTENECE = S.CODSUCURSAL And SUC.ESTADO2 = 1) " & _
                   " AND PSS.CODPRODUCTO = P.CODPRODUCTO) ,0 )= 0 "
        End Select

        '--------------------------RANGO PROVEEDOR--------------------------------------------------------'
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            ' TextBox13 supplies the lower provider bound and TextBox12 the upper. Both values are
            ' trimmed here, unlike the other pairs.
            condicion += "AND PR.NUMPROVEEDOR >= '" & ValorSql(Me.TextBox13.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & ValorSql(Me.TextBox12.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
            condicion += "AND PR.NUMPROVEEDOR <= '" & ValorSql(Me.TextBox12.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
            condicion += "AND PR.NUMPROVEEDOR >= '" & ValorSql(Me.TextBox13.Text.Trim) & "' "
        End If
    End Sub


    ''' <summary>
    ''' Maps the chosen sort item to a column with a leading comma, so the fragment can follow other
    ''' sort columns in the report query. With no selection, orden stays empty. FECHA DE INGRESO
    ''' sorts by ORDENFECHAINGRESO, which the report data must provide.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""

        Select Case FlatComboBox3.SelectedItem
            Case "CODIGO"
                orden = ", CODIGO"
            Case "DESCRIPCION"
                orden = ", DESCRIPCION"
            Case "FECHA DE INGRESO"
                orden = ", ORDENFECHAINGRESO"
        End Select
    End Sub

    ''' <summary>
    ''' Builds and shows the printable report. Checkbox states become 1/0 bytes, and the description
    ''' labels and PRODUCTO captions are passed with condicion, orden and tipo to
    ''' infRangoExistenciaDetallado2. The returned data becomes the source of a new
    ''' infExistenciaDetallado2 report. ArmarCondicion and ArmarOrden must have run first.
    ''' </summary>
    Private Sub infRangoExistenciaDetallado()
        Dim titulo As Byte
        Dim promedio As Byte
        Dim existenciaNeg As Byte
        Dim total As Byte

        If FlatCheckBox1.Checked = True Then
            titulo = 1
        Else
            titulo = 0
        End If

        If FlatCheckBox2.Checked = True Then
            promedio = 1
        Else
            promedio = 0
        End If

        If FlatCheckBox3.Checked = True Then
            existenciaNeg = 1
        Else
            existenciaNeg = 0
        End If


        If FlatCheckBox4.Checked = True Then
            total = 1
        Else
            total = 0
        End If

        ' A new viewer is created on every click and Show does not block, so several reports can
        ' stay open at once.
        Ver = New VerInformes

        reporte = New Reportes.infExistenciaDetallado2

        ' The argument order pairs each range with its labels: branch (Label18, Label20), provider
        ' (Label29, Label28), product, first grouping, business line, second grouping and third
        ' grouping, then the two date strings and the flags.
        reporte.SetDataSource(informe.infRangoExistenciaDetallado2(Label18.Text, Label20.Text, Label29.Text, Label28.Text, Label2.Text, Label4.Text, PRODUCTO1, Label6.Text, Label8.Text, _
                                                         Label24.Text, Label25.Text, PRODUCTO2, Label10.Text, Label12.Text, _
                                                       PRODUCTO3, Label14.Text, Label16.Text, _
                                                        Fecha1.FechaCadena, Fecha2.FechaCadena, titulo, condicion, orden, tipo, promedio, existenciaNeg, total, Me.FlatCheckBox5.Checked))

        ' Hides the viewer's group tree panel before the report is attached, and the viewer opens
        ' maximised.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Clears before adding, so repeated Limpiar calls do not duplicate entries. The item order
    ''' fixes the indices Limpiar selects and the texts that ArmarOrden and ArmarCondicion match.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.Items.Add("FECHA DE INGRESO")

        Me.FlatComboBox1.Items.Clear()
        Me.FlatComboBox1.Items.Add("TODOS")
        Me.FlatComboBox1.Items.Add("POSITIVO")
        Me.FlatComboBox1.Items.Add("NEGATIVO")
        Me.FlatComboBox1.Items.Add("CERO")
    End Sub

    Private Sub FlatComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox3.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' Export path. It builds the same flags and data as the printable report, but first asks for a
    ''' target file and writes the data to Excel instead of a viewer. Cancelling the dialog leaves
    ''' filename empty, so only a message is shown and no data is fetched.
    ''' </summary>
    Private Sub InformeExcel()
        Dim titulo As Byte
        Dim promedio As Byte
        Dim existenciaNeg As Byte
        Dim total As Byte

        If FlatCheckBox1.Checked = True Then
            titulo = 1
        Else
            titulo = 0
        End If

        If FlatCheckBox2.Checked = True Then
            promedio = 1
        Else
            promedio = 0
        End If

        If FlatCheckBox3.Checked = True Then
            existenciaNeg = 1
        Else
            existenciaNeg = 0
        End If


        If FlatCheckBox4.Checked = True Then
            total = 1
        Else
            total = 0
        End If

        Dim filename As String = ""

        If dlExportar.ShowDialog() = Windows.Forms.DialogResult.OK Then
            filename = dlExportar.FileName
        End If

        If filename Is Nothing Or filename = "" Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
        Else
            ' The dataset is kept in the ds field and then passed, with the chosen path, to
            ' CreaObjetoExcel.
            ds = informe.infRangoExistenciaDetallado2(Label18.Text, Label20.Text, Label29.Text, Label28.Text, Label2.Text, Label4.Text, PRODUCTO1, Label6.Text, Label8.Text, _
                                                         Label24.Text, Label25.Text, PRODUCTO2, Label10.Text, Label12.Text, _
                                                       PRODUCTO3, Label14.Text, Label16.Text, _
                                                        Fecha1.FechaCadena, Fecha2.FechaCadena, titulo, condicion, orden, tipo, promedio, existenciaNeg, total, Me.FlatCheckBox5.Checked)

            CreaObjetoExcel(ds, filename)
        End If
    End Sub

    ''' <summary>
    ''' Starts a new Excel instance through COM and adds a workbook. It writes a header row and one
    ''' row per Detalle record, then shows Excel and saves the sheet to fileName. Only seven fields
    ''' of each record are exported.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim dt As New DataTable

        Dim XlsApp As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
        Dim XlsLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim XlsHoja As Microsoft.Office.Interop.Excel.Worksheet
        Dim Fila As Long
        Dim Columna As Long
        Dim i As Long
        Dim y As Long
        Dim columnamas As Integer = 0

        XlsLibro = XlsApp.Workbooks.Add
        XlsHoja = XlsLibro.Worksheets(1)
        Fila = 1
        ' A fixed header goes in row 1 and data starts at row 2, so record i lands in row i + 2.
        ' For example, three records fill rows 2 to 4.
        XlsHoja.Cells(Fila, 1) = "Deposito Nº"
        XlsHoja.Cells(Fila, 2) = "Nombre Deposito"
        XlsHoja.Cells(Fila, 3) = "Sucursal"
        XlsHoja.Cells(Fila, 4) = "Articulo"
        XlsHoja.Cells(Fila, 5) = "Descripcion"
        XlsHoja.Cells(Fila, 6) = "SERIE"
        XlsHoja.Cells(Fila, 7) = "Cantidad"

        ' The Detalle view is sorted by branch, deposit number and article. The loop reads through
        ' the same view, so the rows come out in that order. DataSet table and column lookups
        ' ignore case, so "detalle" and "Campo9" resolve to the Detalle table and its campo9
        ' column.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo15,campo9,campo1"

        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            '*********************DETALLE**************************************************
            Fila = Fila + 1
            XlsHoja.Cells(Fila, 1) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo9")
            XlsHoja.Cells(Fila, 2) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo10")
            XlsHoja.Cells(Fila, 3) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo15")
            XlsHoja.Cells(Fila, 4) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo1")
            XlsHoja.Cells(Fila, 5) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo2")
            ' Column 6 is set to text format before each value is written, so serial values keep
            ' leading zeros and are not turned into numbers.
            XlsHoja.Columns(6).NumberFormat = "@"
            XlsHoja.Cells(Fila, 6) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo16")
            XlsHoja.Cells(Fila, 7) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Numero1")
        Next

        ' Excel is made visible before saving, so the user sees the workbook, and the instance
        ' stays open after the method returns.
        XlsHoja.Application.Visible = True
        XlsHoja.SaveAs(fileName)
    End Sub


    ''' <summary>
    ''' Uses the same validate-then-build sequence as cmdMostrar_Click, so the export reflects
    ''' exactly the filters on screen.
    ''' </summary>
    Private Sub cmdExcel_Click(sender As System.Object, e As System.EventArgs) Handles cmdExcel.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            InformeExcel()
        End If
    End Sub

    Private Sub TextBox13_Validated(sender As Object, e As System.EventArgs) Handles TextBox13.Validated
        ' Lower provider code. The description column is an expression that joins the trimmed
        ' APELLIDO and NOMBRE with a space.
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox12_Validated(sender As Object, e As System.EventArgs) Handles TextBox12.Validated
        ' Upper provider code, described with the same joined surname and name.
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' The provider boxes sit between the product boxes and the business-line boxes in the
    ''' arrow-key cycle.
    ''' </summary>
    Private Sub TextBox13_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox11.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Lower provider bound. Enter moves to the upper provider box, and '*' opens a PROVEEDOR
    ''' lookup that lists the joined surname and name.
    ''' </summary>
    Private Sub TextBox13_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = Asc("*") Then


            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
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
    ''' Upper provider bound. Enter goes on to TextBox3, the first grouping box, and '*' opens the
    ''' same provider lookup, filling Label28.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = Asc("*") Then

            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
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

    Private Sub TextBox9_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub


End Class
End Namespace
