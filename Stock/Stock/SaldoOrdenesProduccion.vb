' A Windows Forms filter screen for a report of production order lines and their balances. On load
' it styles the form's direct child controls, writes the captions, resets the criteria and applies
' the window state and gradient colors saved in an XML settings file; closing writes those values
' back. Ten text boxes hold from/to pairs for product barcode, family, line, rubro and movement
' date. In these boxes an asterisk opens a lookup or inserts today's date, and Enter and the arrow
' keys move focus in a fixed ring. Mostrar runs Validaciones, then ArmarCondicion, which fills the
' shared fields condiciones and Orden, then Informes, which passes both to the report viewer, so
' the three must run in that order.
Imports stock.Principal
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.IO
Imports System.Xml

Namespace stock
Partial Public Class SaldoOrdenesProduccion
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Used by the Validated handlers. AsignarEventos declares a local of the same name, which
    ''' shadows this field inside that method.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter text rebuilt by ArmarCondicion on every Mostrar. Each piece starts with AND, so
    ''' it is a chain of extra conditions, and it stays empty when no criterion is set.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Name of the top-left gradient color, set only by ColorChanged and written to the settings
    ''' file by _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Sort suffix that starts with a comma and may end in DESC, set by ArmarCondicion and read by
    ''' Informes.
    ''' </summary>
    Dim Orden As String


    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints at once, so OnPaintBackground draws the new gradient. The color names
        ' stored next are what _Closing saves and what Configuraciones later passes to
        ' Color.FromName.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the normal background with a diagonal gradient over the whole client area, from
    ''' TopLeftColor to BottomRightColor. Any exception while drawing is swallowed;
    ''' LinearGradientBrush throws for a zero-size rectangle, for example when the form is
    ''' minimized. The base method is not called, so the gradient is the only background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is released in Finally, so it is disposed whether or not the fill
            ' succeeded.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A gradient depends on the rectangle size, so the whole form is repainted on each resize
        ' to stretch it over the new area.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The settings come from ElriVo.xml in the assembly's folder. Entries are add elements under
    ''' configuration/Usuario, keyed by the form Name, Name &amp; "Color1" and Name &amp; "Color2".
    ''' If the file or either element is missing, Load throws.
    ''' </summary>
    Private Sub Configuraciones()

        ' The settings file is found next to the running assembly, not in the working directory.
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ubicacion As String = Ensamblado.Location
        Dim directorioApp As String = ubicacion
        directorioApp = System.IO.Path.GetDirectoryName(ubicacion)
        Dim fichero As New System.IO.FileInfo(directorioApp & "\ElriVo.xml")
        Dim docXML As New System.Xml.XmlDocument()
        Dim nodo As System.Xml.XmlNode
        docXML.Load(fichero.FullName)

        ' Walks the child nodes of configuration/Usuario. Non-add nodes are skipped, but every add
        ' node must carry key and value attributes, because GetNamedItem returns Nothing for a
        ' missing one and the access throws.
        For Each nodo In docXML("configuration")("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").value = Me.Name.ToString Then
                    ' Only the text "1" maximizes the form. Any other value, including "0", leaves
                    ' it Normal.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If


            End If

        Next

    End Sub
    ''' <summary>
    ''' Loads the file again rather than keeping the copy read at load, changes only the entries
    ''' whose keys match this form, and saves. Entries that are absent are not created, so a key
    ''' missing from the file is never persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ubicacion As String = Ensamblado.Location
        Dim directorioApp As String = ubicacion
        directorioApp = System.IO.Path.GetDirectoryName(ubicacion)
        Dim fichero As New System.IO.FileInfo(directorioApp & "\ElriVo.xml")
        Dim docXML As New System.Xml.XmlDocument()
        Dim nodo As System.Xml.XmlNode
        docXML.Load(fichero.FullName)

        For Each nodo In docXML("configuration")("Usuario")

            If nodo.Name = "add" Then


                If nodo.Attributes.GetNamedItem("key").value = Me.Name.ToString Then
                    ' Anything other than Maximized is stored as "0", so a minimized form reopens
                    ' Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                ' Color1 and Color2 hold what ColorChanged last stored. ColorChanged is the only
                ' code that assigns them.
                If nodo.Attributes.GetNamedItem("key").value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If


            End If

        Next
        ' Overwrites the settings file in place, keeping the entries of other forms that were read
        ' with it.
        docXML.Save(fichero.FullName)

    End Sub
    ''' <summary>
    ''' Loops over the direct children of elControl only, without recursion, so controls inside a
    ''' GroupBox or panel keep their own font and color. Every direct child gets Salir on KeyPress.
    ''' Only children whose runtime type name matches exactly are restyled. Each size is the base
    ''' size plus 0.25 points; a TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim sentFuncion As New Funcion.Funcion
        Dim Tama_c1_max As Single = TAMANO1 + 0.25
        Dim Tama_c2_max As Single = TAMANO2 + 0.25
        Dim Tama_c3_max As Single = TAMANO3 + 0.25
        Dim Tama_c4_max As Single = TAMANO4 + 0.25
        For Each control As System.Windows.Forms.Control In elControl.Controls


            AddHandler control.KeyPress, AddressOf Salir
            ' Text inputs, radio buttons, TxtConta and combo boxes share size group 1 and color
            ' CONCOLOR1. Check boxes take the same size with CONCOLOR4, and buttons take size
            ' group 3 with CONCOLOR3.
            If control.GetType().Name = "TextBox" Or control.GetType().Name = "RadioButton" Or control.GetType().Name = "TxtConta" Or control.GetType().Name = "ComboBox" Then   '  grupos de caracteristicas
                control.Font = New Font("Microsoft Sans Serif", Tama_c1_max, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The color is rebuilt from the red, green and blue parts that sentFuncion derives
                ' from the CONCOLOR value. CByte throws if a part is outside 0 to 255.
                control.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR1)), CByte(sentFuncion.ColorGreen(CONCOLOR1)), CByte(sentFuncion.ColorBlue(CONCOLOR1)))
            End If
            If control.GetType().Name = "Label" Or control.GetType().Name = "GroupBox" Then   '  grupos de caracteristicas
                control.Font = New Font("Microsoft Sans Serif", Tama_c2_max, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                control.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR2)), CByte(sentFuncion.ColorGreen(CONCOLOR2)), CByte(sentFuncion.ColorBlue(CONCOLOR2)))
            End If
            If control.GetType().Name = "CheckBox" Then
                control.Font = New Font("Microsoft Sans Serif", Tama_c1_max, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                control.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR4)), CByte(sentFuncion.ColorGreen(CONCOLOR4)), CByte(sentFuncion.ColorBlue(CONCOLOR4)))
            End If
            If control.GetType().Name = "Button" Then
                control.Font = New Font("Microsoft Sans Serif", Tama_c3_max, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                control.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
            End If

        Next
        ' Terminamos el bucle y el procedimiento

    End Sub
    ''' <summary>
    ''' Attached by AsignarEventos to each direct child, so Escape pressed in any of them closes the
    ''' form and triggers _Closing. Keys.Escape is 27, the character code of Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Escape Then
            Me.Close()
            Exit Sub
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' The text "0" means there is nothing to show. The Validated handlers pass their lookup
    ''' results straight in, so a result of "0" produces no popup. Any other text shows a titled
    ''' popup that appears on its own and fades out.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Public Sub Limpiar()
        ' Clears every criterion box and every description label filled by the lookups.
        TextBox3.Text = "" : TextBox4.Text = ""
        TextBox7.Text = "" : TextBox8.Text = ""
        TextBox9.Text = "" : TextBox10.Text = ""
        TextBox11.Text = "" : TextBox12.Text = ""
        TextBox15.Text = "" : TextBox16.Text = ""
        Label10.Text = "" : Label11.Text = ""
        Label19.Text = "" : Label20.Text = ""
        Label21.Text = "" : Label22.Text = ""
        Label25.Text = "" : Label27.Text = ""
        ' The upper date defaults to today while the lower date stays empty, so a plain Mostrar
        ' covers every order up to today.
        TextBox16.Text = Now.ToShortDateString
        ComboBox1.SelectedIndex = 0
        Combobox2.SelectedIndex = 0

    End Sub
    Public Sub Texto()
        Label2.Text = "Desde Codigo Producto"
        Label9.Text = "Hasta Codigo Producto"
        ' PRODUCTO1, PRODUCTO2 and PRODUCTO3 supply the captions for the family, line and rubro
        ' pairs, matching the tables their lookups search.
        Label4.Text = "Desde " & PRODUCTO1
        Label12.Text = "Hasta " & PRODUCTO1
        Label5.Text = "Desde " & PRODUCTO2
        Label13.Text = "Hasta " & PRODUCTO2
        Label26.Text = "Desde " & PRODUCTO3
        Label14.Text = "Hasta " & PRODUCTO3

        Label8.Text = "Desde Fecha Movimiento"
        Label15.Text = "Hasta Fecha Movimiento"
        Label1.Text = "Filtrar Saldo"
        Label3.Text = "Ordenar Por:"
        cmdMostrar.Text = "&Mostrar" : Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar" : Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' The combos are filled here, so Texto must run before Limpiar.
        CargarCombo()
        CargarOrden()

    End Sub
    ''' <summary>
    ''' The order matters. Styling runs first, Texto fills the combos that Limpiar then selects, and
    ''' Configuraciones runs last so the saved colors and window state win. If the settings file is
    ''' missing, Configuraciones throws after the form is already prepared.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Enter moves to the next box. An asterisk (42) opens a product lookup and is swallowed. A
    ''' nonzero Val of Campo_clave_tablas means a row was chosen; the box then gets
    ''' Campo_numero_tablas and the label Campo_descripcion_tablas. A non-numeric key gives Val 0,
    ''' which counts as no choice.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox4.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Referencia", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then TextBox3.Text = Campo_numero_tablas : Label10.Text = Campo_descripcion_tablas
            e.Handled = True
            Exit Sub
        End If
        ' Tecla is 0 only for the NUL character, which is discarded.
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the upper product bound. Enter continues the chain 3, 4, 7, 8, 9, 10, 11,
    ''' 12, 15, 16 and then the Mostrar button.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox7.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Referencia", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then TextBox4.Text = Campo_numero_tablas : Label11.Text = Campo_descripcion_tablas
            e.Handled = True
            Exit Sub
        End If
        If Tecla = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Lower family bound. The lookup searches FAMILIA, and the chosen description goes to Label19.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox8.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then TextBox7.Text = Campo_numero_tablas : Label19.Text = Campo_descripcion_tablas
            e.Handled = True
            Exit Sub
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper family bound, with its description in Label20.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox9.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then TextBox8.Text = Campo_numero_tablas : Label20.Text = Campo_descripcion_tablas
            e.Handled = True
            Exit Sub
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower line bound. The lookup searches LINEA, and the description goes to Label21.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox10.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then TextBox9.Text = Campo_numero_tablas : Label21.Text = Campo_descripcion_tablas
            e.Handled = True
            Exit Sub
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper line bound, with its description in Label22.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox11.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then TextBox10.Text = Campo_numero_tablas : Label22.Text = Campo_descripcion_tablas
            e.Handled = True
            Exit Sub
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower rubro bound. The lookup searches RUBRO, and the description goes to Label25.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox12.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then TextBox11.Text = Campo_numero_tablas : Label25.Text = Campo_descripcion_tablas
            e.Handled = True
            Exit Sub
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper rubro bound, with its description in Label27. Enter moves on to the first date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox15.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then TextBox12.Text = Campo_numero_tablas : Label27.Text = Campo_descripcion_tablas
            e.Handled = True
            Exit Sub
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Allowed keys are the slash, the digits, backspace, Enter, space and the asterisk. Any
        ' other key sets Tecla to 0 and is swallowed below, so letters never reach the box.
        Dim loqueva As Object = "/0123456789" & Chr(8) & Chr(13) & " " & Chr(42)
        If InStr(loqueva, Chr(Tecla)) = 0 Then Tecla = 0
        ' A slash is inserted automatically after the second and fifth character, when the key
        ' is a digit. Typing 12032024 gives 12/03/2024, which fits MaxLength 10.
        If Tecla >= 48 And Tecla <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then TextBox15.AppendText("/")
        If Tecla = Keys.Enter Then TextBox16.Focus()
        ' The asterisk replaces the whole text with today's short date instead of inserting
        ' itself.
        If Tecla = 42 Then
            TextBox15.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim loqueva As Object = "/0123456789" & Chr(8) & Chr(13) & " " & Chr(42)
        If InStr(loqueva, Chr(Tecla)) = 0 Then Tecla = 0
        ' The length is read before the key is inserted, so the slash lands where the caret is
        ' only when typing at the end of the text.
        If Tecla >= 48 And Tecla <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then TextBox16.AppendText("/")
        ' This is the last criterion box, so Enter moves to the Mostrar button.
        If Tecla = Keys.Enter Then cmdMostrar.Focus()
        If Tecla = 42 Then
            TextBox16.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down move through the same order as Enter but wrap around, so Up from the first
    ''' product box goes to the upper date and Down from there returns here.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox16.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox8.Focus()
            Case Keys.Down : TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox10.Focus()
            Case Keys.Down : TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus()
            Case Keys.Down : TextBox15.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from the lower date goes to the upper date; Up returns to the upper rubro box.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox12.Focus()
            Case Keys.Down : TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox15.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion runs only when validation passes, so a rejected criterion never reaches
        ' the report. Informes depends on the fields ArmarCondicion has just rebuilt.
        If Validaciones() Then
            ArmarCondicion()
            Informes()
        End If
    End Sub
    Private Sub ArmarCondicion()
        ' Reset first, so the filters of a previous Mostrar do not pile up.
        condiciones = ""
        ' Each from/to pair gives a closed range when both boxes are filled, an open-ended bound
        ' when only one is filled, and nothing when both are empty. Single quotes are doubled so a
        ' value stays one SQL literal: TextBox7 = "03" with TextBox8 empty adds AND F.NUMFAMILIA
        ' >= '03'.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones &= "AND P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND  P.CODIGOBARRA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones &= "AND  P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones &= "AND  P.CODIGOBARRA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones &= "AND F.NUMFAMILIA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND F.NUMFAMILIA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones &= "AND F.NUMFAMILIA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones &= "AND F.NUMFAMILIA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones &= "AND L.NUMLINEA >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' AND L.NUMLINEA <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones &= "AND L.NUMLINEA >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones &= "AND L.NUMLINEA <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones &= "AND R.NUMRUBRO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND R.NUMRUBRO <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condiciones &= "AND R.NUMRUBRO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones &= "AND R.NUMRUBRO <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
        End If


        ' The dates are inserted as text. Validaciones has just run them through CDate and written
        ' back the short date form.
        If TextBox15.Text.Trim.Length > 0 Then condiciones &= " AND OP.FECHAOP >= CAST('" & TextBox15.Text & "' AS DATETIME)"
        If TextBox16.Text.Trim.Length > 0 Then condiciones &= " AND OP.FECHAOP <= CAST('" & TextBox16.Text & "' AS DATETIME)"
        Select Case ComboBox1.SelectedIndex
            Case 0
                condiciones &= " AND OPD.SALDO > 0  "
            Case 1
                condiciones &= " AND OPD.SALDO = 0 "
        End Select

        ' The indexes follow the item order of CargarOrden. If nothing is selected, Orden keeps
        ' its previous value.
        Select Case Combobox2.SelectedIndex
            Case 0
                Orden = ", OP.FECHAOP "
            Case 1
                Orden = ", NUMEROOP "
            Case 2
                Orden = ", SALDO "
            Case 3
                Orden = ", PROVEEDOR"
        End Select
        ' DESC is appended after the chosen column, so it reverses only that last sort key.
        If CheckBox1.Checked = True Then
            Orden &= " DESC "
        End If
    End Sub
    ''' <summary>
    ''' Checks the family, line and product pairs, then the dates, and stops at the first failure:
    ''' it shows a message, focuses the offending box and returns False. The from/to codes are
    ''' compared as strings, not as numbers. The rubro pair is left to its Validated handlers.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    ' CDate throws on text it cannot read as a date, and the catch turns that into
                    ' a message. On success the Date assigned back to Text becomes the short date
                    ' string, so the text ArmarCondicion later inserts is normalized.
                    TextBox15.Text = CDate(TextBox15.Text) ' VERIFICA QUE SEA LA FECHA
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try

            End If

            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If

            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' Only a later-than-upper lower date is rejected. Equal dates pass, giving a
                ' single-day range.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' descripcion_rango fills Label10 for the typed code, scoped by EmpCodigo. The product
        ' call prefixes the column with PRODUCTOACTIVO = 1 AND, where the other pairs pass only
        ' the column. Both results go to Mensaje, which skips "0".
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The range check always receives both boxes of the pair, so leaving either box re-checks
        ' the same range.
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO= 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Family lookup: the label gets the description of the NUMFAMILIA typed in the box.
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Line lookup against LINEA, scoped by EmpCodigo like the others.
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' Rubro lookup. Together with the next handler, this is the only range check for this
        ' pair, because Validaciones does not compare it.
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        ' A valid date is rewritten in short date form. Text that is not a date is cleared with a
        ' message, which drops it from the filter. The empty Catch discards any conversion error,
        ' so leaving the box never throws.
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                If IsDate(TextBox15.Text) Then
                    TextBox15.Text = CDate(TextBox15.Text)
                Else
                    TextBox15.Text = ""
                    Mensaje("La fecha esta mal escrita")
                End If
            Catch ex As Exception
            Finally
            End Try

        End If
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated

        ' Same rule for the upper date. Clearing it here removes the today default set by Limpiar.
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                If IsDate(TextBox16.Text) Then
                    TextBox16.Text = CDate(TextBox16.Text)
                Else
                    TextBox16.Text = ""
                    Mensaje("La fecha esta mal escrita")
                End If
            Catch ex As Exception
            Finally

            End Try
        End If
    End Sub
    Private Sub CargarCombo()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Mayor a Cero(0)")
        ComboBox1.Items.Add("Igual a Cero(0)")
        ComboBox1.Items.Add("Todos")
        ComboBox1.SelectedIndex = 2
    End Sub
    ''' <summary>
    ''' The items line up with the cases of ArmarCondicion: date, order number, balance and
    ''' supplier. No item is selected here; Limpiar selects the first.
    ''' </summary>
    Private Sub CargarOrden()
        Combobox2.Items.Clear()
        Combobox2.Items.Add("Fecha de Comprobante")
        Combobox2.Items.Add("Número de Comprobante")
        Combobox2.Items.Add("Saldo en Ordenes de Producción")
        Combobox2.Items.Add("Apellido y Nombre de Proveedor")
    End Sub
    ''' <summary>The lines of the production orders of the ranges with their balance, in the report viewer.</summary>
    Private Sub Informes()
        ' Reads condiciones and Orden as ArmarCondicion last left them. Called on its own, it
        ' would use stale criteria, or an empty filter and an unset sort before the first Mostrar.
        Principal.MostrarInforme(New infSaldoOrdenesProduccion, Principal.informe.InfSaldoOrdenesProduccion(condiciones, Orden))
    End Sub

End Class
End Namespace
