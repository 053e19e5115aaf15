' Drives a report filter form: the user enters from/to ranges for product code, family, line and
' rubro plus a date range, and the form turns them into SQL condition text before showing a
' report. Loading applies fonts and colours, fills labels and the sort list, clears the fields and
' then reads window state and gradient colours from ElriVo.xml, which closing writes back. Each
' range box moves focus with Enter or the arrow keys, opens a lookup with "*", and fills its
' description label when validated. The Mostrar button checks the inputs, builds the filter
' strings in the form fields, then calls Informes.
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Reflection
Namespace stock
Partial Public Class ResumenSaldoOrdenesProduccion
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Product, family, line and rubro clauses built by ArmarCondicion; each starts with "AND", so
    ''' the text can follow an existing WHERE.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Date clauses on OP.FECHAOP. They are kept apart from condicioningreso because the same date
    ''' range applies to two different columns.
    ''' </summary>
    Dim condicionorden As String = ""
    Dim condicioningreso As String = ""
    ''' <summary>
    ''' Colour names set only in ColorChanged. _Closing writes whatever these hold into ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Text for the sort order, built by ArmarCondicion. It starts with a comma, so it can extend
    ''' an existing column list.
    ''' </summary>
    Dim Orden As String

    ''' <summary>
    ''' Repaints so the gradient shows the new colour at once, then keeps both colour names for
    ''' _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' across the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim BackgroundBrush As Brush
        ' LinearGradientBrush throws on a client rectangle with zero width or height, for example
        ' while the form is minimised. The empty Catch then skips the painting for that pass.
        Try
            BackgroundBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(BackgroundBrush, ClientRectangle)
        Catch
        Finally
            ' The brush is Nothing when its constructor threw, so it is tested before Dispose.
            If Not BackgroundBrush Is Nothing Then BackgroundBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so every resize must repaint the whole form.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Keys are the form Name,
    ''' Name+"Color1" and Name+"Color2". A missing file or a missing configuration/Usuario node
    ''' throws.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is found next to the running assembly, not in the current working
        ' directory.
        Dim MiAssembly As [Assembly] = [Assembly].GetExecutingAssembly
        Dim RutaDeTrabajo As String = MiAssembly.Location
        Dim Directorio As String = RutaDeTrabajo
        Directorio = Path.GetDirectoryName(RutaDeTrabajo)
        Dim InfoArchivo As New FileInfo(Directorio + "\" + "ElriVo.xml")
        Dim streamreader As New XmlDocument
        streamreader.Load(InfoArchivo.FullName)
        Dim Elemento As XmlNode
        ' Only "add" children of configuration/Usuario are read. A key matching none of the three
        ' expected forms is ignored.
        For Each Elemento In streamreader("configuration")("Usuario")
            If Elemento.Name = "add" Then
                If Elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", gives a normal window.
                    If Elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If Elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color() = Color.FromName(Elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color() = Color.FromName(Elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next Elemento
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' Builds the same path as Configuraciones, so both methods read and write one file.
        Dim MiAssembly As [Assembly] = [Assembly].GetExecutingAssembly
        Dim RutaDeTrabajo As String = MiAssembly.Location
        Dim Directorio As String = RutaDeTrabajo
        Directorio = Path.GetDirectoryName(RutaDeTrabajo)
        Dim InfoArchivo As New FileInfo(Directorio + "\" + "ElriVo.xml")
        Dim streamreader As New XmlDocument
        streamreader.Load(InfoArchivo.FullName)
        Dim Elemento As XmlNode
        ' Only existing "add" entries are updated. A missing key is not created, so that setting
        ' is not saved.
        For Each Elemento In streamreader("configuration")("Usuario")
            If Elemento.Name = "add" Then
                If Elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If (WindowState = FormWindowState.Maximized) Then
                        Elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Elemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next Elemento
        ' The whole document is written back on each close, keeping the entries for other forms
        ' unchanged.
        streamreader.Save(InfoArchivo.FullName)
    End Sub
    ''' <summary>
    ''' Styles each child of elControl and hooks Escape handling to it. The loop covers only the
    ''' direct children, so controls inside a container get neither unless this is called for that
    ''' container too.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcion As New Funcion.Funcion
        Dim unControl As Control
        Dim TamanoLetra3 As Single
        Dim TamanoLetra1 As Single
        Dim TamanoLetra2 As Single
        Dim TamanoLetra4 As Single
        ' Each configured size gets an extra quarter point. For example, a TAMANO1 of 8 gives
        ' 8.25.
        TamanoLetra1 = TAMANO1 + 0.25
        TamanoLetra2 = TAMANO2 + 0.25
        TamanoLetra3 = TAMANO3 + 0.25
        TamanoLetra4 = TAMANO4 + 0.25
        For Each unControl In elControl.Controls
            ' Every direct child, of any type, gets Salir, so Escape closes the form from
            ' whichever of them has focus.
            AddHandler unControl.KeyPress, AddressOf Salir
            ' Matching is on the exact runtime type name, so a subclass with a different name gets
            ' no font or colour.
            If unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "RadioButton" Or unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "ComboBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The three funcion calls supply the red, green and blue arguments of
                ' Color.FromArgb from one CONCOLOR setting.
                unControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR1), funcion.ColorGreen(CONCOLOR1), funcion.ColorBlue(CONCOLOR1))
            End If
            If unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR2), funcion.ColorGreen(CONCOLOR2), funcion.ColorBlue(CONCOLOR2))
            End If
            ' Check boxes use the input font size but take their colour from CONCOLOR4.
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR4), funcion.ColorGreen(CONCOLOR4), funcion.ColorBlue(CONCOLOR4))
            End If
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
        Next unControl
    End Sub

    ''' <summary>
    ''' Closes the form on Escape (ASCII 27) and lets every other key through.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' "0" is the value meaning "no message". The sentFuncion checks return it when there is
    ''' nothing to report, so only other text raises the popup.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets every filter. The "Hasta" date is set to today, while the "Desde" date is left blank.
    ''' </summary>
    Sub Limpiar()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        TextBox16.Text = Now().ToShortDateString
        ' Needs the items that CargarOrden added, so Texto must run before this. Index 0 sorts by
        ' product code.
        Combobox2.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, and fills the sort list last so that Limpiar can select its
    ''' first item.
    ''' </summary>
    Sub Texto()
        Label2.Text = "Desde Codigo Producto"
        Label9.Text = "Hasta Codigo Producto"
        Label4.Text = "Desde " + PRODUCTO1
        Label12.Text = "Hasta " + PRODUCTO1
        Label5.Text = "Desde " + PRODUCTO2
        Label13.Text = "Hasta " + PRODUCTO2
        Label26.Text = "Desde " + PRODUCTO3
        Label14.Text = "Hasta " + PRODUCTO3
        Label8.Text = "Desde Fecha Movimiento"
        Label15.Text = "Hasta Fecha Movimiento"
        Label3.Text = "Ordenar Por:"

        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")

        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

        CargarOrden()
    End Sub

    ''' <summary>
    ''' Order matters: styling, then captions and sort items, then clearing (which selects sort item
    ''' 0), and finally the saved settings, so the stored window state and colours win.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Enter moves to the next box. "*" (ASCII 42) opens a product lookup and is swallowed, so it
    ''' never appears in the text.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then
            TextBox4.Focus()
        End If
        If ascii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Referencia", "", "", "", "", "", "")
            ' The lookup reports its choice through Campo_clave_tablas. A zero or non-numeric key,
            ' as when nothing is picked, leaves the box and label unchanged.
            If Val(Campo_clave_tablas) <> 0 Then
                TextBox3.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A null character is swallowed instead of being inserted.
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox3 for the "hasta" product code. Enter goes on to the first family
    ''' box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then
            TextBox7.Focus()
        End If
        If ascii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Referencia", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then
                TextBox4.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Family "desde" box. The lookup fills it from NUMFAMILIA, the same column that ArmarCondicion
    ''' compares against.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then
            TextBox8.Focus()
        End If
        If ascii = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then
                TextBox7.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Family "hasta" box, paired with TextBox7 in Validaciones and ArmarCondicion.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then
            TextBox9.Focus()
        End If
        If ascii = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then
                TextBox8.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Line "desde" box. Its lookup returns NUMLINEA, matching the L.NUMLINEA clause.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then
            TextBox10.Focus()
        End If
        If ascii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Line "hasta" box. Enter moves on to the rubro range.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then
            TextBox11.Focus()
        End If
        If ascii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then
                TextBox10.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Rubro "desde" box. The looked-up NUMRUBRO value feeds the R.NUMRUBRO clause.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then
            TextBox12.Focus()
        End If
        If ascii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then
                TextBox11.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Rubro "hasta" box. Enter moves on to the first date box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then
            TextBox15.Focus()
        End If
        If ascii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Val(Campo_clave_tablas) <> 0 Then
                TextBox12.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, slash, backspace (8), Enter (13), space and "*". Any other key is
    ''' turned into 0 and swallowed by the last line.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        Dim FechaValida = "/0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(FechaValida, Chr(ascii)) = 0 Then ascii = 0
        ' The slash is appended before the typed character is inserted. For example, with "01" in
        ' the box, typing "0" gives "01/0", and at length 5 the same happens again. It does not fire
        ' for Enter and "*".
        If ascii >= 48 And ascii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then TextBox15.AppendText("/")
        ' "*" fills in today's date in the short date format of the current culture and is not
        ' itself inserted.
        If ascii = 13 Then TextBox16.Focus()
        If ascii = 42 Then
            TextBox15.Text = Now().ToShortDateString
            e.Handled = True
        End If
        If ascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same date entry rules as TextBox15. Enter moves focus to the Mostrar button, which finishes
    ''' the keyboard path.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        Dim FechaValida = "/0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(FechaValida, Chr(ascii)) = 0 Then ascii = 0
        ' For example, with "15/03" in the box, typing "2" gives "15/03/2".
        If ascii >= 48 And ascii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then TextBox16.AppendText("/")
        If ascii = 13 Then cmdMostrar.Focus()
        If ascii = 42 Then
            TextBox16.Text = Now().ToShortDateString
            e.Handled = True
        End If
        If ascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The Up and Down arrows cycle through the ten filter boxes in the same order as Enter. Up
    ''' here wraps to the last date box.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox16.Focus()
            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case Windows.Forms.Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case Windows.Forms.Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox7.Focus()
            Case Windows.Forms.Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox8.Focus()
            Case Windows.Forms.Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case Windows.Forms.Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox10.Focus()
            Case Windows.Forms.Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox11.Focus()
            Case Windows.Forms.Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox12.Focus()
            Case Windows.Forms.Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down wraps from the last date box back to the first product box, closing the cycle.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox15.Focus()
            Case Windows.Forms.Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Validaciones must run first: besides rejecting bad ranges, it rewrites the date boxes into
    ''' CDate's normalised form, and ArmarCondicion puts that text into the SQL.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            Informes()
        End If
    End Sub

    ''' <summary>
    ''' Doubles each apostrophe so a value can sit inside a SQL string literal. For example, O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' All three strings are reset first, so a filter that is now empty does not carry over from
    ''' the previous report.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicioningreso = ""
        condicionorden = ""

        ' Each pair gives one of three forms: both ends, "desde" only (>=) or "hasta" only (<=).
        ' When both boxes are empty, no clause is added.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox3.Text.Trim) & "' AND  P.CODIGOBARRA <= '" & SinComillas(TextBox4.Text.Trim) & "' "
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            ' For example, TextBox3 "A1" with TextBox4 empty gives "AND  P.CODIGOBARRA >= 'A1' ".
            condiciones = condiciones & "AND  P.CODIGOBARRA >= '" & SinComillas(TextBox3.Text.Trim) & "' "
        End If

        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND  P.CODIGOBARRA <= '" & SinComillas(TextBox4.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox7.Text.Trim) & "' AND F.NUMFAMILIA <= '" & SinComillas(TextBox8.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox7.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA <= '" & SinComillas(TextBox8.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & SinComillas(TextBox9.Text.Trim) & "' AND L.NUMLINEA <= '" & SinComillas(TextBox10.Text.Trim) & "' "
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & SinComillas(TextBox9.Text.Trim) & "' "
        End If

        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA <= '" & SinComillas(TextBox10.Text.Trim) & "' "
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & SinComillas(TextBox11.Text.Trim) & "' AND R.NUMRUBRO <= '" & SinComillas(TextBox12.Text.Trim) & "' "
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & SinComillas(TextBox11.Text.Trim) & "' "
        End If

        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO <= '" & SinComillas(TextBox12.Text.Trim) & "' "
        End If

        ' The same "desde" date bounds both the order date and the receipt date, each in its own
        ' string.
        If TextBox15.Text.Trim.Length > 0 Then
            ' The box text goes straight into CAST(... AS DATETIME), so the database reads it with
            ' its own date format settings.
            condicionorden = condicionorden & " AND OP.FECHAOP >= CAST('" & TextBox15.Text & "' AS DATETIME)"
            condicioningreso = condicioningreso & " AND PI.FECHACOMPROBANTE >= CAST('" & TextBox15.Text & "' AS DATETIME)"
        End If

        If TextBox16.Text.Trim.Length > 0 Then
            condicionorden = condicionorden & " AND OP.FECHAOP <= CAST('" & TextBox16.Text & "' AS DATETIME)"
            condicioningreso = condicioningreso & " AND PI.FECHACOMPROBANTE <= CAST('" & TextBox16.Text & "' AS DATETIME)"
        End If

        ' The indexes follow the item order in CargarOrden, so reordering those items changes
        ' which column is sorted. Any other index leaves Orden as it was on the previous run.
        Select Case Combobox2.SelectedIndex
            Case 0
                Orden = ", CODIGOBARRA "
            Case 1
                Orden = ", DESPRODUCTO "
            Case 2
                Orden = ", ORDENPRODUCCION "
            Case 3
                Orden = ", ORDENINGRESO "
        End Select
        ' DESC is appended after the single sort column, so only that column is reversed.
        If CheckBox1.Checked Then Orden &= " DESC "
    End Sub

    ''' <summary>
    ''' Checks the family, line and product ranges in that order and then the dates. It shows one
    ''' message and returns False at the first failure, moving focus to the box to correct.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            ' This compares text, not numbers. A "desde" of "9" with a "hasta" of "10" is
            ' rejected, because "9" sorts after "1".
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

        ' The date checks run only when at least one date is filled. A blank date means no bound.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    ' Assigning the Date back to the String property rewrites the box in the short
                    ' date format of the current culture. ArmarCondicion later uses that text.
                    TextBox15.Text = CDate(TextBox15.Text)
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
                ' Both boxes already hold valid dates here, so these conversions do not throw.
                If (CDate(TextBox16.Text) < CDate(TextBox15.Text)) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The first call fills Label10 with the product description and may return a message. The
    ''' second checks the pair; each result other than "0" shows a popup.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The third argument is a partial condition that ends with the column to match the box
        ' against, so only active products are described.
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO= 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))

    End Sub
    ''' <summary>
    ''' Family code box: fills Label19 and re-checks the TextBox7 to TextBox8 range whenever focus
    ''' leaves.
    ''' </summary>
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))

    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    ''' <summary>
    ''' Line code box. The range check always receives the pair, whichever end was edited.
    ''' </summary>
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))

    End Sub
    ''' <summary>
    ''' Rubro code box. These handlers are the only range check for this pair.
    ''' </summary>
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    ''' <summary>
    ''' Unlike Validaciones, this clears an unreadable date instead of keeping it, then shows the
    ''' message. A readable date is normalised with CDate.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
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
    ''' <summary>
    ''' Same normalisation as TextBox15, so both dates reach Validaciones in the same format.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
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

    ''' <summary>
    ''' The item positions are the indexes that ArmarCondicion maps to sort columns: 0 product code,
    ''' 1 description, 2 ORDENPRODUCCION, 3 ORDENINGRESO.
    ''' </summary>
    Private Sub CargarOrden()
        Combobox2.Items.Clear()
        Combobox2.Items.Add("Código de Producto")
        Combobox2.Items.Add("Descripción de Producto")
        Combobox2.Items.Add("Cantidad Orden")
        Combobox2.Items.Add("Cantidad Ingreso")
    End Sub
End Class
End Namespace
