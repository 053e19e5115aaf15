' Windows Forms screen that collects filters for a stock-transfer report and opens the report in a
' Crystal Reports viewer. The user enters origin and destination branch ranges, a product range
' and a date range, either by typing or by picking with '*' through MdBuscador. The user also
' chooses up to three ordering columns with ascending flags, a currency, and whether to list
' checked or unchecked transfers. On Mostrar, Validaciones must pass before ArmarCondicion and
' ArmarOrden fill the condiciones and orden fields, which MovimientoAjustes passes, with
' moneda_informe and the dates, to informe.InfMovimientoTransferencias. Window state and the two
' background gradient colours are read from an XML settings file beside the assembly on load and
' written back on close, and Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml
Imports Funcion
Imports System.IO
Imports BD.Funciones
Imports SentInformes

Namespace stock
Partial Public Class MovimientoTransferenciasCheck

    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Helper instance used below for the currency descriptions and codes, the range checks and the
    ''' building of the filter string.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter fragment, rebuilt by ArmarCondicion on each Mostrar and read by
    ''' MovimientoAjustes; it always ends with the checked/unchecked subquery.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Sort column list, rebuilt by ArmarOrden; it stays empty when no first criterion is chosen.
    ''' </summary>
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    ''' <summary>
    ''' Currency code for the report, written only by ComboBox7_SelectedIndexChanged; it stays 0
    ''' until that event runs, which Limpiar triggers on load.
    ''' </summary>
    Private moneda_informe As Long = 0
    Private ann As Funcion.Sistema = New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Names of the two gradient colours, kept in step with the pickers by ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Colours are kept by name so they can be written to the settings file and read back with
    ''' Funcion.AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground draws the gradient with the new colour.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' in place of the plain back colour; the base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bgBrush As System.Drawing.Brush = Nothing
        ' LinearGradientBrush throws for an empty rectangle, as when the form is minimised, so any
        ' failure is swallowed and that paint is skipped; Finally still disposes a brush that was
        ' created.
        Try
            bgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bgBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not bgBrush Is Nothing Then
                bgBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub MovimientoAjustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so the form is repainted on each resize to
        ' stretch it to the new size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies saved user settings by reading configuration/Usuario from the XML file beside the
    ''' running assembly; for each add entry whose key matches, it sets the window state or one of
    ''' the two gradient colours. Missing keys leave the designer values in place. Load throws if
    ''' the file is absent or malformed, and each add node needs key and value attributes, because
    ''' GetNamedItem returns Nothing for a missing one.
    ''' </summary>
    Public Sub Configuraciones()
        Dim objAssemblyReader As Assembly
        objAssemblyReader = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strFileName As String = objAssemblyReader.Location
        Dim strRuta As String = strFileName
        strRuta = System.IO.Path.GetDirectoryName(strFileName)
        Dim fi As New FileInfo(strRuta + "\" + "ElriVo" + ".xml")  'busca el archivo de configuracion xml
        Dim objXml As New XmlDocument
        objXml.Load(fi.FullName)

        ' obtengo las propiedades de los coytroles a poner desde el archivo de configuracion
        For Each mNode As XmlNode In objXml("configuration")("Usuario")
            If mNode.Name = "add" Then
                If mNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    ' Only "1" maximises; any other value, "0" included, gives a normal window.
                    If mNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If mNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(mNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If mNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(mNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: it reloads the same file, overwrites the value of the three
    ''' matching add entries with the current window state and colour names, and saves the file.
    ''' Entries missing from the file are not created, so those settings are not stored. This runs
    ''' on every close.
    ''' </summary>
    Private Sub MovimientoAjustes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim objAssemblyReader As Assembly
        objAssemblyReader = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strFileName As String = objAssemblyReader.Location
        Dim strRuta As String = strFileName
        strRuta = System.IO.Path.GetDirectoryName(strFileName)
        Dim fi As New FileInfo(strRuta + "\" + "ElriVo" + ".xml")  'busca el archivo de configuracion xml
        Dim objXml As New XmlDocument
        objXml.Load(fi.FullName)

        'escribo las propiedades de los coytroles en el archivo de configuracion
        For Each mNode As XmlNode In objXml("configuration")("Usuario")
            If mNode.Name = "add" Then
                If mNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    ' A minimised window is not maximised, so it is saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        mNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        mNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If mNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    mNode.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If mNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    mNode.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' Save rewrites the whole document, so other sections of the file are written back as they
        ' were loaded.
        objXml.Save(fi.FullName)

    End Sub

    ''' <summary>
    ''' Sets fonts and colours only and attaches no handlers. It restyles direct child controls by
    ''' exact runtime type name: inputs get size 1 and colour 1, labels and group boxes get size 2
    ''' and colour 2, check boxes get size 1 and colour 4, and buttons get size 3 and colour 3.
    ''' Controls nested inside containers are not visited, because the loop does not recurse.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim SentFunciones As New Funcion.Funcion
        Dim tamanoFuente1 As Single
        Dim tamanoFuente2 As Single
        Dim tamanoFuente3 As Single
        Dim tamanoFuente4 As Single

        ' Each size gets 0.25 pt added, so a TAMANO1 of 8 gives 8.25 pt.
        tamanoFuente1 = TAMANO1 + 0.25
        tamanoFuente2 = TAMANO2 + 0.25
        tamanoFuente3 = TAMANO3 + 0.25
        tamanoFuente4 = TAMANO4 + 0.25
        For Each ctl As Control In elControl.Controls
            ' GetType.Name carries no namespace and is compared as case-insensitive text, so any
            ' class with one of these names matches, whatever its namespace.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The colour is rebuilt with Color.FromArgb from three values Funcion gives for
                ' CONCOLOR1, so it is always fully opaque.
                ctl.ForeColor = System.Drawing.Color.FromArgb(SentFunciones.ColorRed(CONCOLOR1), SentFunciones.ColorGreen(CONCOLOR1), SentFunciones.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(SentFunciones.ColorRed(CONCOLOR2), SentFunciones.ColorGreen(CONCOLOR2), SentFunciones.ColorBlue(CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(SentFunciones.ColorRed(CONCOLOR4), SentFunciones.ColorGreen(CONCOLOR4), SentFunciones.ColorBlue(CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(SentFunciones.ColorRed(CONCOLOR3), SentFunciones.ColorGreen(CONCOLOR3), SentFunciones.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the text in the WinPopup1 popup; "0" is the no-message marker, so a helper result
    ''' equal to "0" displays nothing.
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

    ''' <summary>
    ''' Resets all criteria: it clears the range boxes and their description labels, sets the three
    ''' sort directions back to ascending and reloads the combo items. It then selects the first
    ''' currency and leaves no ordering column chosen. It is called on load and by the Limpiar
    ''' button.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Label34.Text = ""
        Label37.Text = ""
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox7.Items.Clear()
        cargarcombobox1()
        cargarcombobox2()
        cargarcombobox3()
        cargarcombobox7()
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        MdBuscador.Campo_clave_tablas = 0
        ' The items were just cleared, so index 0 is a real change and raises
        ' ComboBox7_SelectedIndexChanged, which sets moneda_informe for MONEDA1.
        ComboBox7.SelectedIndex = 0 'Moneda
        ComboBox1.SelectedIndex = -1
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips in code. The &amp; in the two button captions marks Alt+M and
    ''' Alt+L as access keys, and """" in VB is a one-character string holding a double quote, used
    ''' as the caption of the three small per-criterion clear buttons.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Sucursal Origen"
        Label4.Text = "Sucursal Destino"
        Label5.Text = "Producto"
        Label8.Text = "Fecha Transf."
        Label9.Text = "Seleccione la Moneda"
        Label14.Text = "Orden 1"
        Label15.Text = "Orden 2"
        Label16.Text = "Orden 3"
        Label12.Text = "Desde"
        Label13.Text = "Hasta"
        CheckBox3.Text = "Checkeados"
        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"
        cmdLimpiar1.Text = """"
        cmdLimpiar2.Text = """"
        cmdLimpiar3.Text = """"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' The three ordering lists offer the same columns; these strings must match the Case labels in
    ''' ArmarOrden to end up in the sort list.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("NROTRANSFERENCIA")
        ComboBox1.Items.Add("TIPOCOMPROBANTE")
        ComboBox1.Items.Add("FECHATRANSFERENCIA")
    End Sub
    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("NROTRANSFERENCIA")
        ComboBox2.Items.Add("TIPOCOMPROBANTE")
        ComboBox2.Items.Add("FECHATRANSFERENCIA")
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("NROTRANSFERENCIA")
        ComboBox3.Items.Add("TIPOCOMPROBANTE")
        ComboBox3.Items.Add("FECHATRANSFERENCIA")
    End Sub
    ''' <summary>
    ''' Item 0 describes MONEDA1 and item 1 describes MONEDA2; ComboBox7_SelectedIndexChanged relies
    ''' on this order when it maps the index back to a code.
    ''' </summary>
    Private Sub cargarcombobox7()
        ComboBox7.Items.Add(sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo, True))
        ComboBox7.Items.Add(sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA2, EmpCodigo, True))
    End Sub
    ''' <summary>
    ''' Order matters here: fonts come first, Limpiar fills the lists and sets the default currency,
    ''' texto sets the captions, and Configuraciones runs last so that the saved window state and
    ''' colours override the designer values.
    ''' </summary>
    Private Sub MovimientoTransferencias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Passes the table and column names to BuscarCodigo through the module-level ...Bus variables
    ''' and shows it modally. Campo_clave_tablas is reset to 0 first, so any result other than OK
    ''' leaves 0, which callers treat as no selection; on OK it holds the key from
    ''' ResultadoBusqueda.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Long = 0)
        Dim buscar As New BuscarCodigo
        Dim Fu As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = buscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        buscar.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox2. '*' (42) opens the branch lookup; when a branch is chosen, its
    ''' key goes to Tag, its number to Text and its description to Label18. The asterisk is then
    ''' swallowed through Handled, so it never reaches the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox2.Focus()
        End If
        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means the lookup was cancelled, so the box keeps its earlier contents.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the upper origin branch, with the description in Label30; Enter continues
    ''' to the destination range.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox7.Focus()
        End If
        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower destination branch, with the description in Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox8.Focus()
        End If
        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper destination branch; Enter jumps to the from-date and skips the product boxes.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox15.Focus()
        End If
        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label33.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the lower product bound, calling the lookup with the PRODUCTOS table and
    ''' its column names; the result fills Label22.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox10.Focus()
        End If
        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "CODIGOBARRA", "CODPRODUCTO", "DESPRODUCTO", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label22.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper product bound; Enter goes to the from-date box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox15.Focus()
        End If
        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "CODIGOBARRA", "CODPRODUCTO", "DESPRODUCTO", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox10.Tag = MdBuscador.Campo_clave_tablas
                TextBox10.Text = MdBuscador.Campo_numero_tablas
                Label34.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date mask: only '/', digits, Backspace, Enter and space are accepted, and anything else is
    ''' cancelled through Handled. Enter moves to the to-date.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim elcaracter As Object
        elcaracter = "/0123456789" & vbBack & vbCr & " "
        If InStr(elcaracter, Chr(keyascii), vbTextCompare) = 0 Then
            keyascii = 0
        Else
            ' A '/' is appended when a digit arrives with 2 or 5 characters already present.
            ' Typing 1,2,0,5,2 goes "1", "12", "12/0", "12/05", "12/05/2", because the slash is
            ' added before the typed digit is inserted.
            If keyascii >= 48 And keyascii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If
            If keyascii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same mask for the to-date; Enter sends focus to the Mostrar button.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim elcaracter As Object
        elcaracter = "/0123456789" & vbBack & vbCr & " "
        If InStr(elcaracter, Chr(keyascii), vbTextCompare) = 0 Then
            keyascii = 0
        Else
            If keyascii >= 48 And keyascii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/")
            End If
            If keyascii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys form a loop: Up from the first box goes to the to-date, and Down from the
    ''' to-date comes back here.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the from-date returns to TextBox8, so the arrow and Enter handlers reach the product
    ''' boxes only from each other.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Validaciones runs first because it stops at the first bad range and rewrites filled dates
    ''' into normalised text; only then are condiciones and orden rebuilt, since MovimientoAjustes
    ''' reads both fields.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            MovimientoAjustes()
        End If
    End Sub
    ''' <summary>
    ''' Shows the transfer lines of the ranges (condiciones, checked or not as CheckBox3 says) in the
    ''' currency of ComboBox7, at its last rate, in the order that ArmarOrden built.
    ''' </summary>
    Public Sub MovimientoAjustes()
        ' Ver and reporte are replaced on each call, so every Mostrar opens a new maximised viewer
        ' window.
        Ver = New VerInformes
        reporte = New Reportes.infMovimientoTransferencias
        ' The dates reach the report both as raw text here and inside condiciones through
        ' ArmarCondicion.
        reporte.SetDataSource(informe.InfMovimientoTransferencias(moneda_informe, ComboBox7.Text, "", CANDECIMALESIMPORTE, TextBox15.Text, TextBox16.Text, condiciones, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Builds the WHERE fragment by handing the origin branch range (alias S), the destination
    ''' branch range (alias SD) and the date range (alias T) to armar_condiciones_informe, each call
    ''' adding to the string it receives; only the date call passes 1 as the last argument. The
    ''' fragment opens with AND, so it must follow an existing WHERE in a query that defines those
    ''' aliases.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "SD.NUMSUCURSAL", TextBox7, TextBox8, 10, 0)
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "T.FECHATRANSFERENCIA", TextBox15, TextBox16, 10, 1)
        ' The subquery counts detail lines with CODUSUARIOCHECK set. Checked keeps transfers with
        ' at least one such line and unchecked keeps only transfers with none, so a report never
        ' mixes the two.
        If CheckBox3.Checked = True Then
            condiciones = condiciones & " AND (SELECT COUNT (*)  FROM TRANSFERENCIASDETALLE TR WHERE TR.CODTRANSFERENCIA = T.CODTRANSFERENCIA  AND TR.CODUSUARIOCHECK IS NOT NULL) > 0 "
        Else
            condiciones = condiciones & " AND (SELECT COUNT (*)  FROM TRANSFERENCIASDETALLE TR WHERE TR.CODTRANSFERENCIA = T.CODTRANSFERENCIA  AND TR.CODUSUARIOCHECK IS NOT NULL) = 0 "
        End If
    End Sub
    ''' <summary>
    ''' Turns up to three combo choices into a comma-separated column list, adding DESC where the
    ''' matching Asc box is cleared; the ORDER BY keyword itself is not included. For example,
    ''' FECHATRANSFERENCIA ascending followed by NROTRANSFERENCIA with CheckBox5 cleared gives "
    ''' FECHATRANSFERENCIA, NROTRANSFERENCIA  DESC".
    ''' </summary>
    Public Sub ArmarOrden()
        orden = ""
        Dim ordena1, ordena2, ordena3 As String
        ' SelectedItem is matched as case-insensitive text; with no selection, no Case matches and
        ' ordena1 stays Nothing.
        Select Case ComboBox1.SelectedItem
            Case "NROTRANSFERENCIA"
                ordena1 = "NROTRANSFERENCIA"
            Case "TIPOCOMPROBANTE"
                ordena1 = "TIPOCOMPROBANTE"
            Case "FECHATRANSFERENCIA"
                ordena1 = "FECHATRANSFERENCIA"
            Case "CANTIDAD"
                ordena1 = "CANTIDAD"
            Case "COSTO"
                ordena1 = "COSTOULTIMO"
            Case "TOTALTRANSFERENCIA"
                ordena1 = "TOTALTRANSFERENCIA"
        End Select
        Select Case ComboBox2.SelectedItem
            Case "NROTRANSFERENCIA"
                ordena2 = "NROTRANSFERENCIA"
            Case "TIPOCOMPROBANTE"
                ordena2 = "TIPOCOMPROBANTE"
            Case "FECHATRANSFERENCIA"
                ordena2 = "FECHATRANSFERENCIA"
            Case "CANTIDAD"
                ordena2 = "CANTIDAD"
            Case "COSTO"
                ordena2 = "COSTOULTIMO"
            Case "TOTALTRANSFERENCIA"
                ordena2 = "TOTALTRANSFERENCIA"
        End Select
        Select Case ComboBox3.SelectedItem
            Case "NROTRANSFERENCIA"
                ordena3 = "NROTRANSFERENCIA"
            Case "TIPOCOMPROBANTE"
                ordena3 = "TIPOCOMPROBANTE"
            Case "FECHATRANSFERENCIA"
                ordena3 = "FECHATRANSFERENCIA"
            Case "CANTIDAD"
                ordena3 = "CANTIDAD"
            Case "COSTO"
                ordena3 = "COSTOULTIMO"
            Case "TOTALTRANSFERENCIA"
                ordena3 = "TOTALTRANSFERENCIA"
        End Select
        ' VB's Trim returns an empty string for Nothing, so an unset criterion counts as length 0
        ' here without throwing, and nothing is written unless criterion 1 is set.
        If Trim(ordena1).Length <> 0 Then
            If Trim(ordena1).Length <> 0 Then
                orden = orden & " " & ordena1 & ""
                If CheckBox4.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If
            ' Criteria 2 and 3 are added independently; the combo handlers are what stop 3 from
            ' being set without 2.
            If Trim(ordena2).Length <> 0 Then
                orden = orden & ", " & ordena2 & " "
                If CheckBox5.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If
            If Trim(ordena3).Length <> 0 Then
                orden = orden & ", " & ordena3 & " "
                If CheckBox6.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks each from/to pair in turn and stops at the first failure, showing a popup and
    ''' focusing the to-box or the bad date box. A pair is compared only when both sides are filled.
    ''' Two numbers are compared by Val, so 9 to 10 passes; otherwise they are compared as text,
    ''' where "A9" to "A10" is rejected because "A9" sorts after "A10".
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                ' Under Option Compare Text this comparison ignores case, so a9 and A9 count as
                ' equal and pass.
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text) Then
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            Else
                If TextBox7.Text > TextBox8.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox9.Text) And IsNumeric(TextBox10.Text) Then
                If Val(TextBox9.Text) > Val(TextBox10.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox10.Focus()
                    Return False
                End If
            Else
                If TextBox9.Text > TextBox10.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox10.Focus()
                    Return False
                End If
            End If
        End If
        ' Each filled date is parsed with CDate and written back through VB's date-to-string
        ' conversion, so later steps receive normalised text; an unparsable value returns False.
        ' The order check runs only when both dates are present.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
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
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' On leaving the box, descripcion_rango is given Label18 and the SUCURSAL column names, and
    ''' validacion_rango_informe checks the pair; Mensaje shows each result that is not "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    ''' <summary>
    ''' Both bounds re-run the pair check, so the order is checked whichever box was edited last.
    ''' </summary>
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    ''' <summary>
    ''' Product bounds pass DESPRODUCTO, PRODUCTOS and CODIGOBARRA in the positions that the branch
    ''' boxes use for NUMSUCURSAL, SUCURSAL and DESSUCURSAL.
    ''' </summary>
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label22, "DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub

    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label34, "DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub

    ''' <summary>
    ''' Normalises the from-date when the box is left and warns if it falls after a filled to-date.
    ''' Focus is sent back, but leaving the box is not cancelled, and any CDate failure in this
    ''' block, including one on TextBox16, lands in the Catch.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    ' The IsDate guard keeps a malformed from-date from throwing here, so only a
                    ' bad to-date reaches the Catch.
                    If IsDate(TextBox15.Text) AndAlso CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Keeps the criteria in order: choosing criterion 2 while criterion 1 is empty reloads the
    ''' list, which drops the selection, and sends focus back to criterion 1.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            cargarcombobox2()
            ComboBox1.Focus()
        Else
            If ComboBox2.Text = ComboBox1.Text Then
                ' Setting -1 raises this handler again; the empty Text then equals neither an
                ' empty criterion 1 nor its value, so nothing more happens.
                ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules for criterion 3: it needs criterion 2 and may not repeat either earlier column.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox2.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar por el Criterio 1, 2,...")
            ComboBox3.Items.Clear()
            cargarcombobox3()
            ComboBox2.Focus()
        Else
            If ComboBox3.Text = ComboBox1.Text Or ComboBox3.Text = ComboBox2.Text Then
                ComboBox3.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Criteria are removed from the last one backwards; criterion 1 clears only when criterion 2
    ''' is empty, so the chosen criteria never leave a gap.
    ''' </summary>
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        If ComboBox2.Text.Trim.Length = 0 Then
            ComboBox1.SelectedIndex = -1
            ComboBox1.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 2")
            If ComboBox2.Enabled = True Then
                ComboBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Criterion 2 clears only when criterion 3 is empty.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length = 0 Then
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3")
            If ComboBox3.Enabled = True Then
                ComboBox3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Criterion 3 has no criterion after it, so it always clears.
    ''' </summary>
    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub
    ''' <summary>
    ''' Maps the chosen currency back to its code, following the order in which cargarcombobox7
    ''' added MONEDA1 and MONEDA2. Index -1 matches no Case and keeps the previous code until
    ''' Limpiar selects index 0 again.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Select Case ComboBox7.SelectedIndex
            Case 0 'Moneda
                moneda_informe = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, CStr(EmpCodigo), True)
            Case 1 'Moneda
                moneda_informe = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA2, CStr(EmpCodigo), True)
        End Select
    End Sub

    ''' <summary>
    ''' Empty handler; the date mask and the date checks live in the KeyPress and Validated
    ''' handlers.
    ''' </summary>
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub

End Class

End Namespace
