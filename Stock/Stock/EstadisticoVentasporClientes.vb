' Builds the filter screen for a sales-statistics-by-client report and keeps its look and input
' behaviour consistent. On load, Texto sets captions and attaches the Esc handler, and Limpiar
' resets every filter and loads the default currency, which chains into DecimalMoneda and
' MonedaCotizacion. Configuraciones then restores window state and gradient colours from
' ElriVo.xml, and _Closing writes them back. Each filter text box has a KeyPress handler that
' drops characters missing from StringCadena, moves focus on Enter, and on '*' opens Buscar_Tabla.
' The lookup result returns through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. Mostrar builds and shows the report only after Validaciones
' passes.
Imports WinPopup
Imports Metodos
Imports SentInformes

Namespace Stock
Partial Public Class EstadisticoVentasPorClientes
    Inherits System.Windows.Forms.Form

#Region "RESIZE"
    ''' <summary>
    ''' Either colour picker changing repaints the form so OnPaintBackground draws the new gradient,
    ''' and records both colour names so _Closing can persist them.
    ''' </summary>
    Private Sub ColorChanged(sender As System.Object, e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        Me.Refresh()
        ' Color.Name is the text that _Closing writes to the settings file and that
        ' Configuraciones turns back into a colour with Funcion.AColor. Both sides must keep using
        ' this name form.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right, across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            ' A zero-width or zero-height client area, such as a minimised form, makes the
            ' LinearGradientBrush constructor throw; the empty Catch then skips painting for that
            ' pass.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle,
                                                                     TopLeftColor.Color,
                                                                     BottomRightColor.Color,
                                                                     System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush stays Nothing when the constructor threw, so the test avoids disposing a null
            ' reference; otherwise the GDI+ brush is released whether the fill succeeded or not.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the full client rectangle, so a size change alters every
    ''' pixel; Refresh repaints the whole form instead of only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Restores window state and gradient colours from ElriVo.xml in the folder of the running
    ''' assembly. The file must exist and contain configuration/Usuario, or Load raises. Each "add"
    ''' child needs key and value attributes. The key equal to the form Name holds the window state:
    ''' "1" means maximised, anything else normal. Name plus "Color1" or "Color2" holds a colour. A
    ''' key with no entry leaves the designer default.
    ''' </summary>
    Private Sub Configuraciones()
        'FUNCION PARA LEER UN DOCUMENTO XML

        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim _path As String = archivo.Location
        Dim Path1 As String = _path  '---> Variable que contiene la ruta del archivo
        ' Path1 is first set to the full assembly path and then replaced by its folder, so the
        ' settings file is looked up beside the executable, not in the working directory.
        Path1 = System.IO.Path.GetDirectoryName(_path)
        '-----Aqui se concatena el path con el archivo,puede ir directamente el path si ri quiere
        Dim fic1 As System.IO.FileInfo = New System.IO.FileInfo(Path1 + "\ElriVo.xml")
        Dim docXML As Xml.XmlDocument = New Xml.XmlDocument
        docXML.Load(fic1.FullName)
        Dim nodo As Xml.XmlNode
        ' The indexers return the first child element with each name; only direct children of that
        ' first Usuario element are visited, and non-"add" nodes such as comments are skipped by
        ' the Name test.
        For Each nodo In docXML("configuration")("Usuario")
            If nodo.Name = "add" Then 'RECUPERO EL MANEJADOR DE ENTORNO
                ' The three key tests are separate Ifs, not ElseIf, so every node is checked
                ' against all three keys; if a key appears twice, the later entry in document
                ' order wins.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    'Tamaño de la ventana
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then

                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: the same file is loaded, existing "add" entries for this form are
    ''' updated in place and the whole document is saved. Entries are only updated, never created,
    ''' so a key missing from the file stays missing.
    ''' </summary>
    Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'FUNCION PARA ESCRIBIR EN UN DOCUMENTO XML 
        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim _path As String = archivo.Location
        Dim Path1 As String = _path  '---> Variable que contiene la ruta del archivo
        Path1 = System.IO.Path.GetDirectoryName(_path)
        '-----Aqui se concatena el path con el archivo,puede ir directamente el path si ri quiere
        Dim fic1 As System.IO.FileInfo = New System.IO.FileInfo(Path1 + "\ElriVo.xml")
        Dim docXML As Xml.XmlDocument = New Xml.XmlDocument

        docXML.Load(fic1.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In docXML("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized maps to "1"; Normal and Minimized both store "0", so a form
                    ' closed while minimised reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 is written as stored, so the value must stay in the name form that
                    ' Funcion.AColor reads back in Configuraciones.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the entire file, so entries for other forms that were loaded above are
        ' written back unchanged.
        docXML.Save(fic1.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Asc of the typed character equal to 27 is the
    ''' Escape key, which closes the form and so raises _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 27 Then

            Me.Close()
            Exit Sub

        End If


    End Sub

#End Region

#Region "FUNCION/ES"
    ''' <summary>
    ''' Resets every filter text and its description label, sets both dates to today, restores the
    ''' option defaults and reloads the default currency. Only Text is cleared; Tag values set by
    ''' earlier lookups are not touched here.
    ''' </summary>
    Private Sub Limpiar()

        'TEXTOS
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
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
        TextBox19.Text = ""
        Label21.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label28.Text = ""
        Label29.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        Label44.Text = ""
        Label42.Text = ""
        txt_hProveedor.Text = ""
        TXT_DPROVEEDOR.Text = ""
        lbl_dProveedor.Text = ""
        lbl_hProveedor.Text = ""
        TextBox16.Text = ""
        TextBox15.Text = ""
        Label33.Text = ""
        Label32.Text = ""

        lblNombreClienteAso.Text = ""
        txtClienteAso.Text = ""

        'FECHAS
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' ResetText clears the control first; the date is then written as the current culture's
        ' short date string.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        'CHECKBOX
        FlatCheckBox1.Checked = True

        'RADIOBUTTON
        RadioButton2.Checked = True

        ' Together with RadioButton2 above, this selects the defaults that match Texto's captions:
        ' numeric order, Neto amount, Resumen view and grouping by Cliente.
        RadioButton3.Checked = True
        RadioButton6.Checked = True
        RadioButton8.Checked = True

        'MONEDA
        MonedaPredeterminada()
        ' Focus starts on the first branch filter; its KeyDown handler links Up to TextBox17 and
        ' Down to TextBox10.
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' Sets every caption and tooltip. The product-level captions use PRODUCTO1, PRODUCTO2 and
    ''' PRODUCTO3, which match the FAMILIA, LINEA and RUBRO lookups. For example, Label5 reads
    ''' "Desde " &amp; PRODUCTO1 and sits with TextBox3, whose '*' lookup searches FAMILIA.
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

        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"

        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        Label22.Text = "Desde Cliente"
        Label23.Text = "Hasta Cliente"
        Label26.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label31.Text = "Desde Zona"
        Label30.Text = "Hasta Zona"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        GroupBox1.Text = "Importe"
        RadioButton3.Text = "Neto"
        RadioButton4.Text = "Bruto"
        GroupBox2.Text = "Ver"
        RadioButton6.Text = "Resumen"
        RadioButton5.Text = "Detalle"
        GroupBox3.Text = "Agrupar"
        RadioButton8.Text = "Cliente"
        RadioButton7.Text = "Sucursal"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Label40.Text = "Desde Cliente Agrupacion"
        Label37.Text = "Hasta Cliente Agrupacion"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        'TEXTOS VS KEYS
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Takes the first row of the "Table" result from funcion.Predeterminado for the company in
    ''' EmpCodigo. The row gives the key in Tag, the visible number in Text and the description in
    ''' Label21. With no rows, Rows(0) throws, the empty Catch swallows it and the Finally warns
    ''' because TextBox19 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try

            Dim DtPredeterminado As New DataTable
            DtPredeterminado = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

            TextBox19.Tag = DtPredeterminado.Rows(0).Item("CODMONEDA")
            TextBox19.Text = DtPredeterminado.Rows(0).Item("NUMMONEDA")
            Label21.Text = DtPredeterminado.Rows(0).Item("DESMONEDA")

            ' Both calls read TextBox19.Tag, so they must follow the assignment above.
            ' DecimalMoneda comes first so TxtMoneda1's decimal count is set before
            ' MonedaCotizacion writes the rate into it. Neither runs if any of the three
            ' assignments throws.
            DecimalMoneda()
            MonedaCotizacion()


        Catch

        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Fetches the exchange rate for the currency key in TextBox19.Tag on the Fecha2 date and
    ''' writes COTIZACION1VENTA from the first row into TxtMoneda1. Any exception is caught and only
    ''' kept in ex1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            Dim DtCotizacion As New DataTable
            DtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(DtCotizacion.Rows(0).Item("COTIZACION1VENTA"))

        Catch ex As Exception
            Dim ex1 As Exception = ex
        Finally
            ' OrElse tests the empty string first, so the numeric comparison never tries to
            ' convert "". A text such as "0" converts to 0 and also triggers the warning, which
            ' quotes the Fecha2 date.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Sets two separate decimal settings. TxtMoneda1's display decimals follow the company-wide
    ''' funcion.DecimalPrincipal flag, and canDecimales follows the selected currency's DECIMALES
    ''' column. For example, DECIMALES "0" gives canDecimales 0, and any other value gives
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

    ''' <summary>
    ''' Texto runs first so captions and the Esc handler exist, Limpiar then fills the defaults, and
    ''' Configuraciones runs last. An exception from a missing settings file therefore comes after
    ''' the fields are already populated.
    ''' </summary>
    Private Sub _Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Nothing is built unless Validaciones returns True. ArmarCondicion always runs immediately
    ''' before infEstadisticoVentas.
    ''' </summary>
    Private Sub cmdMostrar_Click(sender As System.Object, e As System.EventArgs) Handles cmdMostrar.Click


        If Validaciones() = True Then
            ArmarCondicion()
            infEstadisticoVentas()
        Else
            Exit Sub
        End If
    End Sub


    Private Sub cmdLimpiar_Click(sender As System.Object, e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub

    ''' <summary>
    ''' Shared pattern for the filter boxes. A character whose InStr position in StringCadena is 0
    ''' (absent) becomes 0 and is swallowed through e.Handled. Enter moves focus to the next filter,
    ''' and '*' opens a lookup. Here both tests sit inside the Else, so they act only if
    ''' StringCadena contains those characters.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress


        'desdeSucursal


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If

            If KeyAscii = 42 Then

                ' Searches SUCURSAL showing DESSUCURSAL, with CODSUCURSAL as the key and
                ' NUMSUCURSAL as the visible number. The choice comes back through the shared
                ' Campo_*_tablas values, not a return value.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                ' A key of "0" means nothing was chosen, so the box keeps its previous key, number
                ' and label.
                If Not Campo_clave_tablas = "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ' The '*' is swallowed so it never appears in the box after the lookup.
                KeyAscii = 0

            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Upper-bound twin of TextBox9: the same SUCURSAL lookup writes Label20, and Enter moves to
    ''' TextBox11.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress


        'hastaSucursal
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If

            If KeyAscii = 42 Then

                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0

            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower FAMILIA bound. Unlike the branch boxes, the '*' test here is outside the Else, so '*'
    ''' opens the lookup even if StringCadena lacks it.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' The key is compared with the number 0 rather than the string "0", so
            ' Campo_clave_tablas is converted to a number for this test.
            If Not Campo_clave_tablas = 0 Then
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
    ''' Upper FAMILIA bound; the result goes to Label8 and Enter continues to the LINEA range in
    ''' TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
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

    ''' <summary>
    ''' Lower LINEA bound, captioned with PRODUCTO2; Enter moves to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Upper LINEA bound; Enter moves on to the RUBRO range in TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Lower RUBRO bound, captioned with PRODUCTO3; Enter moves to TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Upper RUBRO bound; Enter jumps back to the product range in TextBox1, so the focus order
    ''' does not follow the control numbering.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Product lookup: CODIGOBARRA is the number column, so the box shows the barcode while Tag
    ''' holds CODPRODUCTO. The extra columns add CODIGOORIGINAL and FECHAINGRESO, formatted by SQL
    ''' Server CONVERT style 103 as day/month/year.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        'desdeProducto
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Upper product bound; Enter moves to the supplier range in TXT_DPROVEEDOR.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        'hastaProducto
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TXT_DPROVEEDOR.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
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
    ''' Date boxes apply no StringCadena filter and never set Handled, so every key, including '*',
    ''' still reaches the control. '*' also shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        'desdeFecha


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then

            Mensaje(Fecha1.Mensaje, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Enter from the upper date continues to the FAMILIA range in TextBox3.
    ''' </summary>
    Private Sub Fecha2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then

            Mensaje(Fecha2.Mensaje, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Currency lookup. It replaces the key, number and description only; this handler does not
    ''' call DecimalMoneda or MonedaCotizacion, so TxtMoneda1 is not recomputed here.
    ''' </summary>
    Private Sub TextBox19_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then

                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The rate box only handles Enter, which moves focus to txtClienteAso; no characters are
    ''' filtered here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtClienteAso.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Lower ZONA bound, following the TextBox9 pattern with both tests inside the Else; Enter
    ''' moves to TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If

            If KeyAscii = 42 Then

                Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = "0" Then
                    TextBox16.Tag = Campo_clave_tablas
                    TextBox16.Text = Campo_numero_tablas
                    Label33.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0

            End If
        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Upper ZONA bound; the result goes to Label32 and Enter moves to TextBox18.
    ''' </summary>
    Private Sub TextBox15_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If

            If KeyAscii = 42 Then

                Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = "0" Then
                    TextBox15.Tag = Campo_clave_tablas
                    TextBox15.Text = Campo_numero_tablas
                    Label32.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0

            End If
        End If

        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Arrow keys move between filters from the first branch box: Up goes to TextBox17 and Down to
    ''' TextBox10. Handled stops the text box from also processing the arrow.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select

    End Sub

#End Region
End Class

End Namespace
