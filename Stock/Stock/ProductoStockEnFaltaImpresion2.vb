' Windows Forms screen that collects ranges for branch, the group captioned by PRODUCTO3, brand
' and product barcode, plus a cut-off date and grouping options, and shows a Reportes.StockEnFalta
' report built from informe.InfStockMinimo in a VerInformes window. _Load sets captions, resets
' the inputs, wires extra key handlers and restores window state and gradient colours from
' ElriVo.xml, and _Closing writes those settings back. Each input accepts only characters found in
' StringCadena, moves on with Enter or the arrow keys, and opens a lookup with '*'. cmdMostrar
' runs Validaciones, then ArmarCondicion and infReposicionStock, in that order, because each later
' step reads fields the earlier one fills.
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class ProductoStockEnFaltaImpresion2
    Dim i As Integer
    ''' <summary>
    ''' SQL filter text rebuilt by ArmarCondicion on every Mostrar click; it is either empty or a
    ''' run of fragments that each start with AND.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' ORDER BY text: infReposicionStock sets the base from the sort radio buttons, then ArmarOrden
    ''' appends one column per checked grouping box.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Colour names captured in ColorChanged; _Closing stores them under the form name plus Color1
    ''' and Color2 in ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Flags holding 0 or 1, set from the check boxes when the report is built; rubro and marca are
    ''' then passed to InfStockMinimo, and tipo picks which column set ArmarOrden uses.
    ''' </summary>
    Dim titulo, tipo, familia, linea, rubro, categoria, subcategoria, marca As Byte
    ' Colores del Formulario ***************************************************************
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints first so OnPaintBackground redraws the gradient with the new colours, then
        ' keeps their names as text for saving when the form closes.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor covering the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim aBrush As System.Drawing.Brush
        ' The empty Catch swallows brush errors, for example LinearGradientBrush rejects a
        ' zero-width or zero-height rectangle, which a minimized window can have; the background
        ' is then simply left unpainted.
        Try
            aBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
               BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(aBrush, Me.ClientRectangle)
        Catch
        Finally
            ' aBrush stays Nothing when the constructor throws, so the check keeps Dispose from
            ' being called on nothing.
            If Not aBrush Is Nothing Then
                aBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A full repaint is needed because the gradient is computed from ClientRectangle; without
        ' it the old, smaller gradient would stay on screen after resizing.
        Me.Refresh()
    End Sub
    ' ****************************************************************************************


    Private Sub Configuraciones()
        ' Reads ElriVo.xml from the folder of the executing assembly. The file must exist and
        ' contain configuration/Usuario, and every add node must have key and value attributes,
        ' otherwise Load or GetNamedItem fails here.
        Dim Archivo As Assembly
        Dim ruta As String
        ' The settings file is looked up next to the running assembly, not in the current working
        ' directory.
        Archivo = Assembly.GetExecutingAssembly()
        ruta = Archivo.Location
        ' Se obtiene el directorio del ensamblado 
        ruta = Path.GetDirectoryName(ruta)
        Dim ubica As New FileInfo(ruta + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        Dim node As XmlNode
        xmlDoc.Load(ubica.FullName)
        ' Every add entry is tested against all three keys independently. A value of "1" under the
        ' bare form name maximizes the window and any other value, such as "0", leaves it normal;
        ' a key equal to the form name plus "Color1" with value "Navy" makes TopLeftColor Navy
        ' through Color.FromName.
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                ' The key is the form's Name property, which the designer sets to
                ' "ProductoStockEnFaltaImpresion" without the trailing 2, so entries in
                ' ElriVo.xml must use that name and not the class name.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes window state and colours back to ElriVo.xml. It only updates add entries that
    ''' already exist under configuration/Usuario; missing keys are never created, so those settings
    ''' are not remembered.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Archivo As Assembly
        Dim ruta As String
        ' Uses the same file location as Configuraciones, so the values written here are the ones
        ' read back the next time the form loads.
        Archivo = Assembly.GetExecutingAssembly()
        ruta = Archivo.Location
        ' Se obtiene el directorio del ensamblado 
        ruta = Path.GetDirectoryName(ruta)
        Dim dir As New FileInfo(ruta + "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        Dim node As XmlNode
        xmlDoc.Load(dir.FullName)
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as "1"; both Normal and Minimized are stored as
                    ' "0", so a form closed while minimized reopens in normal size.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document, so other entries in ElriVo.xml are kept as they were
        ' loaded.
        xmlDoc.Save(dir.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; the Escape character, code 27, closes the form,
    ''' which raises Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every filter to its starting state: empty range boxes and description labels, order
    ''' combo on CODIGO, today's date, the title-on-every-page box on, all grouping boxes off and
    ''' alphabetical sort selected, with focus on the first branch box.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label35.Text = ""
        Label36.Text = ""
        ' Any exception while refilling FlatComboBox3 is ignored, so the rest of the reset still
        ' runs.
        Try
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0

        Catch ex As Exception
        End Try

        Fecha1.ResetText()
        ' ResetText first clears the date control, then today's short date is written as its text,
        ' so the date check in Validaciones passes after a reset.
        Fecha1.Text = Now.ToShortDateString
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = False
        FlatCheckBox3.Checked = False
        FlatCheckBox4.Checked = False
        FlatCheckBox5.Checked = False
        FlatCheckBox6.Checked = False
        FlatCheckBox7.Checked = False
        RadioButton1.Checked = True
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the captions, using PRODUCTO1, PRODUCTO2 and PRODUCTO3 for the configurable grouping
    ''' names, fills cbxReposicion and attaches the form-level Escape and F9 handlers.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label7.Text = "Desde " & PRODUCTO3
        Label8.Text = "Hasta " & PRODUCTO3
        Label29.Text = "Desde Marca"
        Label30.Text = "Hasta Marca"
        Label9.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label24.Text = "Hasta Fecha"
        Label45.Text = "Orden"
        FlatCheckBox2.Text = PRODUCTO1
        FlatCheckBox3.Text = PRODUCTO2
        FlatCheckBox4.Text = PRODUCTO3
        FlatCheckBox5.Text = "Categoria"
        FlatCheckBox6.Text = "Sub Categoria"
        FlatCheckBox7.Text = "Marca"
        cargarcombobox2()
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' AddHandler adds a new subscription on each call, which is another reason Texto is called
        ' only once, from _Load.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Order matters: captions and cbxReposicion items come first, Limpiar then sets the defaults,
    ''' and Configuraciones runs last so the saved window state and colours override the designer
    ''' values.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        cmdMostrar.Focus()
        Call Limpiar()

        Call AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion and infReposicionStock run only when the ranges and the date pass
        ' validation; ArmarCondicion must come first because the report call reads the condicion
        ' field.
        If Validaciones() = True Then
            Call ArmarCondicion()

            Call infReposicionStock()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are dropped by marking the key handled. Enter moves to
    ''' the "hasta" branch box, and '*' opens the branch lookup. When the lookup returns a key other
    ''' than "0", the key is kept in Tag, the branch number goes into the box and the description
    ''' into Label13; the '*' itself is always swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
            If keyascii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label13.Text = Campo_descripcion_tablas
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1 for the "hasta" branch; Enter moves on to the first PRODUCTO3 range
    ''' box and a lookup result goes into Tag, the text and Label14.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox7.Focus()
            End If
            If keyascii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label14.Text = Campo_descripcion_tablas
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lookup over RUBRO for the "desde" value of the group captioned PRODUCTO3; the '*' test sits
    ''' outside the Else, but a '*' missing from StringCadena has already been turned into 0, so it
    ''' can never open the lookup.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If keyascii = 42 Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "Hasta" box for the RUBRO range; Enter jumps to the brand range in TextBox16, not to the
    ''' next number in the control names.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If keyascii = 42 Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' "Desde" brand box: '*' searches MARCA, and the chosen brand fills the box, its Tag and
    ''' Label35.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox17.Focus()
            End If
        End If
        If keyascii = 42 Then
            Call Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label35.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' "Hasta" brand box; Enter continues to the first product box, TextBox9.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If keyascii = 42 Then
            Call Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The product lookup joins LINEA and MARCA so that each row is described as the trimmed
    ''' product name plus its brand, with ISNULL keeping the name when a product has no brand. It
    ''' lists only active products, and the extra pairs supply the original-code, entry-date, brand
    ''' and line columns with their captions.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If keyascii = 42 Then
            Call Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ ISNULL(DESMARCA, '')", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")

            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Last range box: Enter moves to the date, and '*' runs the same product lookup as TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If keyascii = 42 Then
            Call Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ ISNULL(DESMARCA, '')", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to cmdMostrar, so the report can then be run with Enter; '*' shows the
    ''' date control's own message, and the key is not marked handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            cmdMostrar.Focus()
        End If
        If keyascii = 42 Then
            Call Mensaje(Fecha1.Mensaje)
        End If
    End Sub


    ''' <summary>
    ''' The arrow keys walk the same order as Enter: branch, PRODUCTO3 group, brand, product, date.
    ''' Up from the first box wraps to the date, and Down from the date wraps back here.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps to TextBox1 to close the arrow-key cycle.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha hacia arriba
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down 'flecha hacia abajo
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' When focus leaves a range box, descripcion_rango receives the box, its description label,
    ''' the number column, the table, the description column and EmpCodigo; whatever it returns is
    ''' passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox1, Label13, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label14, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox7, Label19, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox8, Label20, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox16, Label35, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo))
    End Sub
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox17, Label36, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Products are looked up by CODIGOBARRA, the same column ArmarCondicion filters on, so the
    ''' number typed here is a barcode.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox10, Label22, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' Each desde/hasta pair is checked only when both sides have text. The comparison is between
    ''' strings, so it follows character order: hasta "A10" against desde "A09" passes, while hasta
    ''' "A" against desde "B" fails. The first failing pair shows the message, moves focus and
    ''' stops; the product pair focuses its desde box, while the other pairs focus hasta. An empty
    ''' date is the only other reason to fail.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox16.Text.Length <> 0 And TextBox17.Text.Length <> 0 Then
            If TextBox17.Text < TextBox16.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox17.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        If Fecha1.Text = "" Then
            Mensaje("Ingrese una Fecha")
            Fecha1.Focus()
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal: O'Neil becomes
    ''' 'O''Neil'.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Each pair of boxes adds at most one fragment. Both filled gives a closed range, only desde
    ''' gives &gt;=, only hasta gives &lt;=, and none adds nothing. Values are trimmed and escaped
    ''' first, so desde "3" with an empty hasta adds "AND S.NUMSUCURSAL &gt;= '3' ". The fragments
    ''' use the aliases S, R, MC and P.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion & " AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text.Trim) & "' "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text.Trim) & "' "
        End If

        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & EscaparComillas(TextBox7.Text.Trim) & "' AND R.NUMRUBRO <= '" & EscaparComillas(TextBox8.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & EscaparComillas(TextBox7.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & EscaparComillas(TextBox8.Text.Trim) & "' "
        End If
        If TextBox16.Text.Trim.Length <> 0 And TextBox17.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND MC.NUMMARCA >= '" & EscaparComillas(TextBox16.Text.Trim) & "' AND MC.NUMMARCA  <= '" & EscaparComillas(TextBox17.Text.Trim) & "' "
        End If

        If TextBox16.Text.Trim.Length <> 0 And TextBox17.Text.Trim.Length = 0 Then
            condicion = condicion & "AND MC.NUMMARCA  >= '" & EscaparComillas(TextBox16.Text.Trim) & "' "
        End If

        If TextBox16.Text.Trim.Length = 0 And TextBox17.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND MC.NUMMARCA  <= '" & EscaparComillas(TextBox17.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & EscaparComillas(TextBox9.Text.Trim) & "' AND P.CODIGOBARRA <= '" & EscaparComillas(TextBox10.Text.Trim) & "' "
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & EscaparComillas(TextBox9.Text.Trim) & "' "
        End If

        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & EscaparComillas(TextBox10.Text.Trim) & "' "
        End If

    End Sub

    'Imprimir 
    Public Sub infReposicionStock()

        ' titulo and tipo are set before ArmarOrden runs, because ArmarOrden reads tipo to choose
        ' between the NUM columns and the ORDEN columns.
        If FlatCheckBox1.Checked = True Then
            titulo = 1
        Else
            titulo = 0
        End If

        If RadioButton1.Checked = True Then
            ' Alphabetical mode sorts by NUMSUCURSAL and the numeric mode by SUCURSALORDEN;
            ' ArmarOrden continues the list with a leading comma.
            tipo = 0
            orden = " ORDER BY NUMSUCURSAL "
        Else
            tipo = 1
            orden = " ORDER BY SUCURSALORDEN "
        End If

        Call ArmarOrden()

        ' A new viewer and report are created on every click, so each Mostrar opens its own
        ' window.
        Ver = New VerInformes

        reporte = New Reportes.StockEnFalta
        ' The raw texts of the range boxes and description labels are passed, not the keys kept in
        ' Tag, together with the group captions, the condicion filter, the rubro and marca flags
        ' and the text of cbxReposicion.
        reporte.SetDataSource(informe.InfStockMinimo(Fecha1.FechaCadena, TextBox1.Text, TextBox2.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, Label13.Text, Label14.Text, Label19.Text, Label20.Text, Label35.Text, Label36.Text, Label21.Text, Label22.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, rubro, marca, cbxReposicion.Text))
        ' Hides the Crystal Reports group tree, and Show opens the viewer without blocking, so
        ' this form stays usable.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Clears before adding, so Limpiar can call this on every reset without duplicating items;
    ''' index 0 selects CODIGO.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Checked grouping boxes append columns in a fixed order: family, line, rubro, category,
    ''' subcategory, brand. The product column from FlatComboBox3 always comes last. Example:
    ''' numeric mode with the rubro and brand boxes checked and DESCRIPCION selected gives " ORDER
    ''' BY SUCURSALORDEN , RUBROORDEN , MARCAORDEN , DESPRODUCTO".
    ''' </summary>
    Private Sub ArmarOrden()
        If FlatCheckBox2.Checked = True Then
            familia = 1
            If tipo = 0 Then
                orden = orden & ", NUMFAMILIA "
            Else
                orden = orden & ", FAMILIAORDEN "
            End If
        Else
            familia = 0
        End If
        If FlatCheckBox3.Checked = True Then
            linea = 1
            If tipo = 0 Then
                orden = orden & ", NUMLINEA "
            Else
                orden = orden & ", LINEAORDEN "
            End If
        Else
            linea = 0
        End If
        If FlatCheckBox4.Checked = True Then
            rubro = 1
            If tipo = 0 Then
                orden = orden & ", NUMRUBRO "
            Else
                orden = orden & ", RUBROORDEN "
            End If
        Else
            rubro = 0
        End If

        If FlatCheckBox5.Checked = True Then
            categoria = 1
            If tipo = 0 Then
                orden = orden & ", NUMCATEGORIA "
            Else
                orden = orden & ", CATEGORIAORDEN "
            End If
        Else
            categoria = 0
        End If

        If FlatCheckBox6.Checked = True Then
            subcategoria = 1
            If tipo = 0 Then
                orden = orden & ", NUMSUBCATEGORIA "
            Else
                orden = orden & ", SUBCATEGORIAORDEN "
            End If
        Else
            subcategoria = 0
        End If

        If FlatCheckBox7.Checked = True Then
            marca = 1
            If tipo = 0 Then
                orden = orden & ", NUMMARCA"
            Else
                orden = orden & ", MARCAORDEN "
            End If
        Else
            marca = 0
        End If
        ' DESCRIPCION sorts by DESPRODUCTO in both modes, and only CODIGO switches to
        ' CODIGOBARRAORDEN; if nothing is selected, nothing is appended.
        If tipo = 0 Then
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = orden & ", CODIGOBARRA"
                Case "DESCRIPCION"
                    orden = orden & ", DESPRODUCTO"
            End Select
        Else
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = orden & ", CODIGOBARRAORDEN"
                Case "DESCRIPCION"
                    orden = orden & ", DESPRODUCTO"
            End Select
        End If

    End Sub


    ''' <summary>
    ''' Attached to the form's KeyDown in Texto; F9 opens a product lookup through Buscar_TablaF9,
    ''' and its result is not read back into any box here.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged

    End Sub
    ''' <summary>
    ''' No item is selected here, so the text passed to the report is whatever cbxReposicion shows
    ''' when Mostrar is clicked.
    ''' </summary>
    Private Sub cargarcombobox2()
        cbxReposicion.Items.Add("Todos")
        cbxReposicion.Items.Add("Faltante")
    End Sub
End Class
End Namespace
