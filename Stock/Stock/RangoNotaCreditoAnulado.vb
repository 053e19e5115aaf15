' Collects filter ranges for a report of annulled returns: branch numbers, return numbers, voucher
' types and return dates, plus a currency and its exchange rate. On load the form styles its child
' controls, clears and fills defaults, and reads window state and gradient colours from ElriVo.xml
' beside the executing assembly. It then loads the default currency, and the decimals and rate
' follow from that currency. Arrow, Enter and star keys move focus along a fixed field order, open
' lookups or load today's date. cmdMostrar turns the fields into the SQL fragment held in
' condiciones, and closing writes window state and colours back to the same XML file.
Option Compare Text
Imports Funcion
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine
Namespace stock
Partial Public Class RangoNotaCreditoAnulado
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL fragment of AND clauses, rebuilt from scratch by ArmarCondicion on every click of
    ''' cmdMostrar; it stays empty when no filter field is filled.
    ''' </summary>
    Dim condiciones As String = ""
    Dim ann As New Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to the two colour keys of ElriVo.xml by
    ''' the Closing handler.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim orden, ascendente As String
    ''' <summary>
    ''' canDecimales is set by DecimalMoneda from the DECIMALES column of the selected currency.
    ''' </summary>
    Dim DesTipoVta, HasTipoVta, canDecimales As Integer

    ''' <summary>
    ''' Handles both colour pickers. Refresh repaints the gradient background with the new colours,
    ''' and the names are kept so the Closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one, instead of a flat background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As System.Windows.Forms.PaintEventArgs)
        ' After this line of code runs, we have
        ' a brush that actually holds the gradient...
        Try
            ' The empty Catch swallows any failure while building the brush, for example a client
            ' area of zero width or height when minimized, so that paint pass just leaves the
            ' background undrawn.
            Using brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
               Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                ' ...which is then used to paint the background 
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' ElriVo.xml must exist beside the executing assembly; doc.Load has no handler here, so a
    ''' missing or malformed file raises out of the Load event.
    ''' </summary>
    Sub Configuraciones()
        ' Locates ElriVo.xml in the folder of the executing assembly, the same path that the
        ' Closing handler rewrites.
        Dim Asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim dllPath As String
        dllPath = Asm.Location
        Dim dllPath1 As String = dllPath

        dllPath1 = System.IO.Path.GetDirectoryName(dllPath)

        Dim fil As New FileInfo(dllPath1 & "\ElriVo.xml")

        Dim doc As New XmlDocument
        doc.Load(fil.FullName)
        ' Walks every child of configuration/Usuario but reads only add elements. Each matching
        ' key sets one setting, so a key missing from the file leaves the designer default in
        ' place.
        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladas" Then
                    ' A stored value of 1 maximizes the window; any other value, including an
                    ' empty one, gives a normal window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladasColor1" Then
                    ' Color.FromName takes the name exactly as ColorChanged stored it, and the
                    ' pickers then drive the gradient painted by OnPaintBackground.
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladasColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    'Sub para recorrer los controles y ponerles el tamaño de fuente
    Private Sub AsignarEventos(ByVal elControl As Control)
        ' Only direct children of elControl are visited, so controls nested inside a GroupBox or
        ' panel get neither the Escape handler nor the font and colour.
        Dim objFuncion As New Funcion.Funcion
        Dim TamanoFuente1 As Single 'La fuente para todos los controles
        Dim TamanoFuente2 As Single 'La fuente para los label
        Dim TamanoFuente3 As Single 'La fuente para los combo
        ' Each size is the shared setting plus a quarter point; for example, a TAMANO1 of 8 gives
        ' 8.25.
        TamanoFuente1 = TAMANO1 + 0.25
        TamanoFuente2 = TAMANO2 + 0.25
        TamanoFuente3 = TAMANO3 + 0.25
        Dim TamanoFuente4 As Single
        TamanoFuente4 = TAMANO4 + 0.25
        Dim Obj As Control

        For Each Obj In elControl.Controls
            ' Every direct child gets Salir, so Escape closes the form from any of them; the
            ' per-box KeyPress handlers below still run as well.
            AddHandler Obj.KeyPress, AddressOf Salir
            ' Matching is by exact runtime type name, so a control whose type has any other name
            ' falls through every branch and keeps its own font and colour.
            If Obj.GetType.Name = "TextBox" Or Obj.GetType.Name = "RadioButton" Or Obj.GetType.Name = "TxtConta" Or Obj.GetType.Name = "ComboBox" Or Obj.GetType.Name = "CheckedListBox" Or Obj.GetType.Name = "TxtMoneda" Then
                Obj.Font = New Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The fore colour is rebuilt from the red, green and blue parts that objFuncion
                ' returns for the CONCOLOR1 setting.
                Obj.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR1), objFuncion.ColorGreen(CONCOLOR1), objFuncion.ColorBlue(CONCOLOR1))
            End If
            If Obj.GetType.Name = "Label" Or Obj.GetType.Name = "GroupBox" Then
                Obj.Font = New Font("Microsoft Sans Serif", TamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR2), objFuncion.ColorGreen(CONCOLOR2), objFuncion.ColorBlue(CONCOLOR2))
                End If
                ' CheckBoxes use the same size as the input controls but their own colour setting,
                ' CONCOLOR4.
                If Obj.GetType.Name = "CheckBox" Then
                    Obj.Font = New Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    Obj.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR4), objFuncion.ColorGreen(CONCOLOR4), objFuncion.ColorBlue(CONCOLOR4))
                End If
            ' Buttons use the third size and the third colour setting.
            If Obj.GetType.Name = "Button" Then
                Obj.Font = New Font("Microsoft Sans Serif", TamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Attached to every direct child by AsignarEventos; character 27 is Escape and closes the
    ''' form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' A message of "0" means there is nothing to show, so callers can pass a lookup result
    ''' straight through, as TextBox7_Validated does.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            ' The popup shows itself, then hides and fades on its own, so a message never waits
            ' for a click.
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True

        End If
    End Sub

    ''' <summary>
    ''' Resets every filter field. The combo is emptied before cargarcombobox1 refills it, so
    ''' repeated calls never duplicate its three items.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda1.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        ComboBox1.Text = ""
        ComboBox1.Items.Clear()
        cargarcombobox1()
        ' Checks and selects the third entry of CheckedListBox2, so the list needs at least three
        ' items; the SelectedIndexChanged handler then unchecks all the others.
        CheckedListBox2.SetItemChecked(2, True)
        CheckedListBox2.SelectedIndex = 2
        ' Both date bounds default to today, so an untouched form filters to returns dated today.
        TextBox3.Text = funFecha()
        TextBox4.Text = funFecha()
    End Sub
    Sub Texto()
        
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label1.Text = "Desde Numero"
        Label2.Text = "Hasta Numero"
        Label3.Text = "Desde Fecha de Movimiento"
        Label4.Text = "Hasta Fecha de Movimiento"
        Label5.Text = "Desde Tipo de Comprobante"
        Label6.Text = "Hasta Tipo de Comprobante"
        Label7.Text = "Moneda"
        Label8.Text = "Cotización"
        CheckBox1.Text = "Orden Descendente"
        ' Relies on Limpiar having filled the combo first. With Sorted on, index 0 is "Orden
        ' Numero Factura", the first of the three entries in alphabetical order.
        ComboBox1.SelectedIndex = 0
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
    End Sub
    ''' <summary>
    ''' Builds today's date as day/month/four-digit year; for example, day 5 of month 3 gives
    ''' "05/03/" followed by the year.
    ''' </summary>
    Private Function funFecha() As String
        '-- obtiene el día en dos dígitos
        Dim fecha As String = Format(Now, "dd")
        '-- agrega el caracter separador "/" 
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        '-- obtiene el año en cuatro dígitos 
        Return fecha
    End Function

    ''' <summary>
    ''' Order matters. Styling runs first. Limpiar fills the combo and the dates before Texto
    ''' selects index 0. Configuraciones applies the saved window state and colours. The currency
    ''' load comes last because its rate lookup reads the Hasta date that Limpiar put in TextBox4.
    ''' </summary>
    Private Sub RangoFacturasAnuladas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        MonedaPredeterminada()
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Rewrites the same keys that Configuraciones reads: 1 when maximized and 0 otherwise, plus
    ''' the colour names kept by ColorChanged. It then saves the whole document. As with the load,
    ''' there is no handler, so a missing file raises while the form closes.
    ''' </summary>
    Private Sub RangoFacturasAnuladas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim dllPath As String
        dllPath = Asm.Location
        Dim dllPath1 As String = dllPath

        dllPath1 = System.IO.Path.GetDirectoryName(dllPath)

        Dim fil As New FileInfo(dllPath1 & "\ElriVo.xml")

        Dim doc As New XmlDocument
        doc.Load(fil.FullName)
        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoFacturasAnuladasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(fil.FullName)
    End Sub

    ''' <summary>
    ''' Up and Down move along a fixed ring: TextBox3, TextBox4, TextBox1, TextBox10, TextBox9,
    ''' TextBox2, TextBox5, TextBox6, TextBox7, TxtMoneda1 and back to TextBox3. Each KeyDown
    ''' handler is one link of that ring.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter follows the Down order except at TextBox4, which hands off to ComboBox1 and then
    ''' cmdMostrar instead of wrapping around.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The star key (42) opens the branch lookup. Only a nonzero Campo_clave_tablas afterwards is
    ''' copied: the key goes to Tag, the number to Text and the description to Label19. Setting
    ''' KeyAscii to 0 marks the star as handled, so it never lands in the box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same star-key branch lookup as the Hasta box, filling TextBox1 and Label18 instead.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Only digits, slash, Backspace (8), Enter (13) and star (42) pass; any other key becomes 0
    ''' and is discarded.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strPermitidos As New Object
        strPermitidos = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        If InStr(CStr(strPermitidos), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' Inserts the separator automatically. With "12" in the box and a digit typed, the
            ' slash is appended first, giving "12/" and then the digit; the same happens at five
            ' characters, as in "12/03/".
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If TextBox3.Text.Length = 2 Or TextBox3.Text.Length = 5 Then TextBox3.AppendText("/")
            End If

            If KeyAscii = 13 Then TextBox4.Focus()
            ' Star replaces the whole box with today's date and swallows the key, so no asterisk
            ' is typed.
            If KeyAscii = 42 Then
                TextBox3.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same input rules as the Desde date, except that Enter moves on to ComboBox1.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strPermitidos As New Object
        strPermitidos = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        If InStr(CStr(strPermitidos), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If TextBox4.Text.Length = 2 Or TextBox4.Text.Length = 5 Then TextBox4.AppendText("/")
            End If
            If KeyAscii = 13 Then ComboBox1.Focus()
            If KeyAscii = 42 Then
                TextBox4.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox6.Focus()
        ' The star key opens the voucher-type lookup; a nonzero key fills TextBox5, its Tag and
        ' Label13.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()
        ' The same voucher-type lookup for the upper bound, filling TextBox6, its Tag and Label14.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        ' The star key opens the currency lookup. Decimals and rate are not refreshed here but in
        ' TextBox7_Validated, once focus leaves the box.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Fetches the company's default currency and binds its description, number and code into
    ''' Label15 and TextBox7. Existing bindings are cleared first, because adding a second binding
    ''' on the same property raises an error.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim sen As New DataSet

        Try
            sen = sentFuncion.Predeterminado("CODMONEDA" _
                                    , "NUMMONEDA" _
                                    , "DESMONEDA" _
                                    , "MONEDA" _
                                    , EmpCodigo _
                                    , "PRIORIDAD")
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", sen, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", sen, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", sen, "Table.CODMONEDA"))
            ' Decimals and rate both depend on the currency just bound into TextBox7, so they must
            ' run after the bindings.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' Any failure above is swallowed by the empty Catch, so an empty TextBox7 checked in
            ' Finally is the only sign that no default was found.
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub


    Private Sub MonedaCotizacion()
        Dim sen As New DataSet
        Dim can As Decimal
        Try
            ' Looks up the rate for the currency code in TextBox7.Tag at the Hasta date in
            ' TextBox4, so changing either one calls for a new lookup.
            sen = sentFuncion.Moneda_Cotizacion(EmpCodigo _
                                      , TextBox7.Tag _
                                      , TextBox4.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", sen, "Table.Cotizacion1Venta"))
            ' The binding is cleared right after being added, so the box is not left tied to the
            ' DataSet and the user can overwrite the rate.
            TxtMoneda1.DataBindings.Clear()

            ' CDec raises on an empty or non-numeric text and jumps to the empty Catch; Finally
            ' then reports a missing rate whenever the text is empty.
            can = CDec(TxtMoneda1.Text)


            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox4.Text + " , por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            ' Shows the branch description for the typed number. A "0" result is treated as no
            ' match and blanked.
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL" _
                                          , "SUCURSAL" _
                                          , "NUMSUCURSAL" _
                                          , TextBox1.Text _
                                                       , EmpCodigo, True)
            If Label18.Text = "0" Then Label18.Text = ""
        Else
            Label18.Text = ""
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL" _
                                       , "SUCURSAL" _
                                       , "NUMSUCURSAL" _
                                       , TextBox10.Text, EmpCodigo, True)
            If Label19.Text = "0" Then Label19.Text = ""
        Else
            Label19.Text = ""
        End If
        ' Checks the branch range only when both ends are filled. If either end is non-numeric,
        ' the texts are compared as strings under Option Compare Text; otherwise they are compared
        ' by Val, so "9" to "10" passes even though "9" sorts after "10" as text.
        If TextBox1.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) = False Or IsNumeric(TextBox10.Text) = False Then
                If TextBox1.Text > TextBox10.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            Else
                If Val(TextBox1.Text) > Val(TextBox10.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' A box holding only spaces is emptied, so ArmarCondicion, which tests the untrimmed
        ' Length, adds no filter for it.
        If TextBox2.Text.Trim = "" Then
            TextBox2.Text = ""
        Else

        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Same blanking of a spaces-only entry, for the lower return number.
        If TextBox9.Text.Trim = "" Then
            TextBox9.Text = ""
        Else

        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim <> "" Then
            ' A non-date shows a message and refocuses, but execution continues: CDate below then
            ' raises, and the Catch shows its own message and refocuses again.
            If IsDate(TextBox3.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox3.Focus()
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 Then
            Try
                ' Assigning the Date back to Text reformats the entry through the implicit
                ' Date-to-String conversion, so ArmarCondicion receives one consistent form.
                TextBox3.Text = CDate(TextBox3.Text)
                If TextBox4.Text.Trim.Length <> 0 Then
                    ' Here a Desde later than Hasta is reported; TextBox4_Validated makes the
                    ' mirror check from the other side.
                    If CDate(TextBox4.Text) < CDate(TextBox3.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox3.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox3.Focus()
            Finally

            End Try
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            If IsDate(TextBox4.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
            End If
        End If
        If TextBox4.Text.Trim.Length <> 0 Then
            Try
                ' Normalizes the Hasta date the same way, then checks that it is not before the
                ' Desde date.
                TextBox4.Text = CDate(TextBox4.Text)
                If TextBox3.Text.Trim.Length <> 0 Then
                    If CDate(TextBox3.Text) > CDate(TextBox4.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox4.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox4.Focus()
            End Try
        End If

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            ' Shows the voucher-type description for the lower bound; a "0" result counts as no
            ' match and is blanked.
            Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE" _
                                                   , "TIPOCOMPROBANTE" _
                                                   , "NUMTIPOCOMPRO" _
                                                   , TextBox5.Text, EmpCodigo, True)
            If Label13.Text = "0" Then Label13.Text = ""
        Else
            Label13.Text = ""
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length > 0 Then
            ' Same description lookup for the upper voucher type, with "0" again blanked.
            Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE" _
                                       , "TIPOCOMPROBANTE" _
                                       , "NUMTIPOCOMPRO" _
                                       , TextBox6.Text, EmpCodigo, True)
            If Label14.Text = "0" Then Label14.Text = ""
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Mensaje drops a "0" result, so only a real validation message is shown.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox7, Label15, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' A filled code refreshes the decimals and the rate for that currency; an emptied box
        ' falls back to the company's default currency.
        If TextBox7.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub


    ''' <summary>
    ''' Makes the checked list act as a single choice. All items are unchecked, then only the
    ''' selected one is checked again; for example, selecting index 1 leaves just item 1 checked.
    ''' </summary>
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged

        Dim Cont, Pos As Integer

        Pos = CheckedListBox2.SelectedIndex
        For Cont = 0 To CheckedListBox2.Items.Count - 1
            CheckedListBox2.SetItemChecked(Cont, False)
        Next Cont
        CheckedListBox2.SetItemChecked(Pos, True)
    End Sub
    Private Sub cargarcombobox1()
        ComboBox1.Text = ""
        ComboBox1.Items.Add("Orden Numero Factura")
        ComboBox1.Items.Add("Orden por Nombre Cliente")
        ComboBox1.Items.Add("Orden por Tipo de Comprobante")
        ' Sorted is set after the adds, which sorts the three entries alphabetically; Texto relies
        ' on that order when it picks index 0.
        ComboBox1.Sorted = True
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion runs first, so condiciones matches the current field values when
        ' infFacturasAnuladas is called.
        ArmarCondicion()
        infFacturasAnuladas()
    End Sub
    Private Function TextoSeguro(ByVal valor As String) As String
        ' Trims the value and doubles every single quote so it stays inside its quoted SQL
        ' literal; for example, ab'c becomes ab''c.
        Return valor.Trim.Replace("'", "''")
    End Function
    Sub ArmarCondicion()
        ' Each field pair yields at most one clause: both ends give a closed range, one end gives
        ' an open bound, and neither gives nothing. Every clause begins with AND, so the fragment
        ' can only follow an existing condition.
        condiciones = ""
        'Numero de Sucursal 
        If TextBox1.Text.Length > 0 And TextBox10.Text.Length > 0 Then
            ' For example, TextBox1 = 3 with TextBox10 empty skips this branch and takes the
            ' lower-bound branch below, adding " AND SD.NUMSUCURSAL >= '3' ".
            condiciones = condiciones & " AND SD.NUMSUCURSAL >= '" & TextoSeguro(TextBox1.Text) & "' AND SD.NUMSUCURSAL <= '" & TextoSeguro(TextBox10.Text) & "' "
        End If
        If TextBox1.Text.Length = 0 And TextBox10.Text.Length > 0 Then
            condiciones = condiciones & " AND SD.NUMSUCURSAL <= '" & TextoSeguro(TextBox10.Text) & "' "
        End If
        If TextBox1.Text.Length > 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & " AND SD.NUMSUCURSAL >= '" & TextoSeguro(TextBox1.Text) & "' "
        End If
        'Numero de Devoluciones Anuladas
        If TextBox9.Text.Length > 0 And TextBox2.Text.Length > 0 Then
            ' TextBox9 holds the lower return number and TextBox2 the upper, which is the reverse
            ' of their order on screen.
            condiciones = condiciones & " AND TRA.NUMDEVOLUCION >= '" & TextoSeguro(TextBox9.Text) & "' AND TRA.NUMDEVOLUCION <= '" & TextoSeguro(TextBox2.Text) & "' "
        End If
        If TextBox9.Text.Length = 0 And TextBox2.Text.Length > 0 Then
            condiciones = condiciones & " AND TRA.NUMDEVOLUCION <= '" & TextoSeguro(TextBox2.Text) & "' "
        End If
        If TextBox9.Text.Length > 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & " AND TRA.NUMDEVOLUCION >= '" & TextoSeguro(TextBox9.Text) & "' "
        End If
        'Tipo de Comprobante
        If TextBox5.Text.Length > 0 And TextBox6.Text.Length > 0 Then
            ' TextBox5 and TextBox6 bound the voucher type number, following the same three cases
            ' as the branch range.
            condiciones = condiciones & " AND T.NUMTIPOCOMPRO >= '" & TextoSeguro(TextBox5.Text) & "' AND T.NUMTIPOCOMPRO <= '" & TextoSeguro(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length > 0 Then
            condiciones = condiciones & " AND T.NUMTIPOCOMPRO <= '" & TextoSeguro(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length > 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & " AND T.NUMTIPOCOMPRO >= '" & TextoSeguro(TextBox5.Text) & "' "
        End If

        'Fecha de Devoluciones
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' Both sides are cast to date, so the time part of FECHADEVOLUCION cannot exclude rows
            ' that fall on the Hasta day itself.
            condiciones = condiciones & " AND CAST(TRA.FECHADEVOLUCION as date) BETWEEN CAST('" & TextoSeguro(TextBox3.Text) & "' AS date) AND CAST('" & TextoSeguro(TextBox4.Text) & "' AS date) "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND CAST(TRA.FECHADEVOLUCION as date) >= CAST('" & TextoSeguro(TextBox3.Text) & "'AS date) "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND CAST(TRA.FECHADEVOLUCION as date) <= CAST('" & TextoSeguro(TextBox4.Text) & "' AS date) "
        End If

    End Sub
    Private Sub DecimalMoneda()
        Dim concepto As String
        ' TxtMoneda1 shows no decimals when DecimalPrincipal is false for the company, and
        ' CANDECIMALESIMPORTE decimals otherwise.
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        concepto = sentFuncion.Descripcion_Tabla("DECIMALES" _
                                   , "MONEDA" _
                                   , "NUMMONEDA" _
                                   , TextBox7.Text, EmpCodigo, True)
        ' A "0" from the DECIMALES lookup, the same result the label handlers treat as no match,
        ' gives zero decimals; any other result gives CANDECIMALESIMPORTE.
        If concepto = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Sub Buscar(ByVal nombre_tabla As String _
                , ByVal nombre_campo_descripcion As String _
                , ByVal nombre_campo_codigo As String _
                , ByVal nombre_campo_numcodigo As String _
                , Optional ByVal orden As Long = 0)
        '-----------------------------------------------------------------------------
        '       detalle             : busca un codigo correspondiente a una tabla
        '-----------------------------------------------------------------------------
        Dim CodigoSeleccion As New BuscarCodigo
        ' Resets Campo_clave_tablas to 0 so that a cancelled dialog reads as no selection, the
        ' same nonzero test the star-key handlers apply.
        Campo_clave_tablas = 0
        ' Passes the table and field names through shared variables before the BuscarCodigo dialog
        ' opens, so they must be set before ShowDialog.
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        CodigoSeleccion.Text = nombre_tabla
        CodigoSeleccion.ShowDialog()
        Dim resultadoBusqueda As parametros
        ' Only an OK result copies CodBuscar into Campo_clave_tablas; the dialog is disposed
        ' either way once it closes.
        If CodigoSeleccion.DialogResult = DialogResult.OK Then
            resultadoBusqueda = CodigoSeleccion.ResultadoBusqueda
            Campo_clave_tablas = resultadoBusqueda.CodBuscar
        End If
        CodigoSeleccion.Dispose()
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub
End Class
End Namespace
