' Collects filter ranges (two branch ranges, a product barcode range and a date range), a currency
' and up to three sort keys, then turns them into a filter string and a sort string that a
' transfer-movement report receives. On load the form styles its controls, resets every field,
' sets captions, and restores its window state and gradient colors from an XML file beside the
' assembly; closing the form writes those values back. Clicking Mostrar runs Validaciones,
' ArmarCondicion, ArmarOrden and MovimientoAjustes in that order, and they pass results through
' the fields condiciones, orden and moneda_informe. Pressing an asterisk in a code field opens a
' lookup whose result comes back through shared variables such as Campo_clave_tablas. Option
' Compare Text makes every string = and > in this file ignore case, including the XML key matches
' and the Select Case on combo items.
Option Compare Text
Imports Funcion.Funcion
Imports BD
Imports System.Xml
Namespace stock
Partial Public Class MovimientoOrdenTransferencias
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper for the filter strings, the range and description checks on Validated, and the
    ''' currency lookups; AsignarEventos and buscar_tabla create their own local instances instead.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Filter text that ArmarCondicion rebuilds from empty on each Mostrar. It stays empty when
    ''' CheckBox3 (show all records) is checked, and MovimientoAjustes passes it to the report
    ''' unchanged.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Sort text that ArmarOrden rebuilds, for example " FECHA DESC, COSTOULTIMO ". It stays empty
    ''' when no first sort key is chosen.
    ''' </summary>
    Dim orden As String = ""

    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Currency code for the report, set only by ComboBox7_SelectedIndexChanged. Limpiar selects
    ''' index 0 during Load, so it already holds the first currency's code before Mostrar can be
    ''' clicked.
    ''' </summary>
    Dim moneda_informe As Long = 0

    Dim ann As Funcion.Sistema = New Funcion.Sistema
    Dim CargarDatos As Boolean = True

    Private ds As DataSet = New DataSet

    Private DsMover As New DataSet
    '--------------------------------------------------------------------------------
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Both color pickers share this handler. Refresh repaints at once, so OnPaintBackground draws
    ''' the gradient with the new colors, and the color names are then kept in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives a known color name, or the ARGB value in hex for a custom color;
        ' MovimientoAjustes_Closing stores the same form in the XML file.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    '--------------------------------------------------------------------------------
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' Fills the whole client area with a diagonal gradient that runs from TopLeftColor at the
        ' top-left corner to BottomRightColor at the bottom-right, in place of the default
        ' background painting.
        Dim LinearGradientBrush As System.Drawing.Drawing2D.LinearGradientBrush
        ' The empty Catch swallows drawing errors. For instance, the LinearGradientBrush
        ' constructor throws for a rectangle of zero width or height, such as a minimized form
        ' has, and that paint is then simply skipped.
        Try
            LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LinearGradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ object, so it is disposed after every paint, whether or not
            ' the fill succeeded.
            If Not (LinearGradientBrush Is Nothing) Then
                LinearGradientBrush.Dispose()
            End If
        End Try

    End Sub
    '--------------------------------------------------------------------------------
    Private Sub MovimientoAjustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A resized form needs the gradient recomputed for the new client rectangle; Refresh
        ' forces that full repaint.
        Me.Refresh()

    End Sub
    '--------------------------------------------------------------------------------
    Public Sub Configuraciones()
        ' Reads the XML settings file from the folder of the running assembly and applies three
        ' keys found among the configuration/Usuario children: the window state and the two
        ' gradient colors. XmlDocument.Load throws if the file is absent, and nothing here catches
        ' it, so the exception reaches the Load handler.
        Dim ArchivoDeConfig As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim CodeBase As String = ArchivoDeConfig.Location
        Dim StrAux As String = CodeBase
        StrAux = System.IO.Path.GetDirectoryName(CodeBase)
        ' Building the path from Assembly.Location ties the settings file to the executable's
        ' folder rather than to the current working directory.
        Dim ubicacion As New System.IO.FileInfo(StrAux & "\ElriVo.xml")
        Dim xmldoc As New Xml.XmlDocument
        xmldoc.Load(ubicacion.FullName)
        Dim a As Xml.XmlNode
        ' The indexers return the first child element with each name, and every child of Usuario
        ' is visited, though only add elements are used. Each add element must carry key and value
        ' attributes, because a missing attribute gives Nothing and reading its Value then throws.
        For Each a In xmldoc("configuration")("Usuario")
            If a.Name = "add" Then
                If a.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    ' Only the text "1" maximizes the window. "0", an empty value or any other
                    ' text gives a normal window.
                    If a.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
            End If
            ' The three checks are independent, so one pass applies every key whatever order the
            ' entries appear in, and a later duplicate key overrides an earlier one.
            If a.Name = "add" Then
                If a.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    ' The value read here is the Color.Name text written on closing; AColor turns
                    ' it back into a Color for the picker.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(a.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
            If a.Name = "add" Then
                If a.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(a.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    '--------------------------------------------------------------------------------
    Private Sub MovimientoAjustes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Mirrors Configuraciones: it walks the same add entries, overwrites the values of the
        ' three keys with the current window state and picker colors, then saves. Only keys
        ' already present are updated and no new entry is created, so a file that lacks a key
        ' never gains it.
        Dim ArchivoDeConfig As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim CodeBase As String = ArchivoDeConfig.Location
        Dim StrAux As String = CodeBase
        StrAux = System.IO.Path.GetDirectoryName(CodeBase)
        Dim ubicacion As New System.IO.FileInfo(StrAux & "\ElriVo.xml")
        Dim xmldoc As New Xml.XmlDocument
        xmldoc.Load(ubicacion.FullName)
        Dim a As Xml.XmlNode
        For Each a In xmldoc("configuration")("Usuario")
            If a.Name = "add" Then
                If a.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    ' Minimized counts as not maximized, so a form closed while minimized stores
                    ' "0" and opens in the normal state next time.
                    If Me.WindowState = FormWindowState.Maximized Then
                        a.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        a.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
            End If
            If a.Name = "add" Then
                If a.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    a.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
            End If
            If a.Name = "add" Then
                If a.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    a.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' Saving once after the loop writes all three values together; an error here propagates
        ' out of the Closing handler.
        xmldoc.Save(ubicacion.FullName)
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub AsignarEventos(ByVal elControl As Control)
        ' Restyles the direct children of elControl by the type name of each. Text inputs and
        ' combos, labels and group boxes, check boxes, and buttons each get their own font size
        ' and text color from the shared TAMANO and CONCOLOR settings. The method does not
        ' recurse, so controls placed inside a GroupBox or panel keep their designer font and
        ' color.
        Dim sentFuncion As New Funcion.Funcion
        ' Each size is the configured value plus a quarter point; a TAMANO1 of 8 gives an 8.25 pt
        ' font.
        Dim DescFuente1 As Single = TAMANO1 + 0.25
        Dim DescFuente2 As Single = TAMANO2 + 0.25
        Dim DescFuente3 As Single = TAMANO3 + 0.25
        Dim DescFuente4 As Single = TAMANO4 + 0.25
        For Each frmc As Control In elControl.Controls
            'asigna el color de las letras de los controles
            If frmc.GetType.Name = "TextBox" Or frmc.GetType.Name = "RadioButton" Or frmc.GetType.Name = "TxtConta" Or frmc.GetType.Name = "ComboBox" Then

                frmc.Font = New System.Drawing.Font("Microsoft Sans Serif", DescFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' FromArgb with three arguments gives an opaque color from the red, green and blue
                ' parts that sentFuncion takes from CONCOLOR1.
                frmc.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))

            End If
            'asigna el color de las letras de los Labels
            If frmc.GetType.Name = "Label" Or frmc.GetType.Name = "GroupBox" Then

                frmc.Font = New System.Drawing.Font("Microsoft Sans Serif", DescFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                frmc.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))

            End If
            'asigna el color de las letras de los CheckBoxes
            If frmc.GetType.Name = "CheckBox" Then

                ' Check boxes share the input controls' font size but take the separate CONCOLOR4
                ' text color.
                frmc.Font = New System.Drawing.Font("Microsoft Sans Serif", DescFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                frmc.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))

            End If
            'asigna el color de las letras de los Buttons
            If frmc.GetType.Name = "Button" Then

                frmc.Font = New System.Drawing.Font("Microsoft Sans Serif", DescFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                frmc.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))

            End If
        Next
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" means nothing to report. The Validated handlers pass the helper results
        ' straight in, so only other text raises the popup.
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            ' The popup is set to show itself with the message and then hide automatically.
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    Public Sub Limpiar()
        ' Returns the form to its starting state: all range fields and their description labels
        ' empty, all three sort directions ascending, the sort combos reloaded and unselected, and
        ' the first currency chosen.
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

        ' A checked box means ascending; ArmarOrden adds DESC for each unchecked one.
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True

        ' Clearing before reloading keeps exactly one copy of the sort keys in each combo, however
        ' often Limpiar runs.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox7.Items.Clear()

        Call cargarcombobox1()
        Call cargarcombobox2()
        Call cargarcombobox3()
        Call cargarcombobox7()

        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True

        ' Zeroing the shared lookup key keeps a key left from an earlier lookup from being read as
        ' the result of the next one.
        Campo_clave_tablas = 0
        ' This must follow cargarcombobox7, because index 0 is out of range on an empty combo. The
        ' selection raises ComboBox7_SelectedIndexChanged, which sets moneda_informe.
        ComboBox7.SelectedIndex = 0
        ComboBox1.SelectedIndex = -1
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1

        TextBox1.Focus()
    End Sub
    '----------------------------------------------------------------------------------------------------
    Public Sub texto()
        Label1.Text = "Sucursal"
        Label4.Text = "CodigoProducto"
        Label5.Text = "Sucursal Retiro"
        Label8.Text = "Fecha Orden Transf."
        Label9.Text = "Seleccione la Moneda"
        Label14.Text = "Orden 1"
        Label15.Text = "Orden 2"
        Label16.Text = "Orden 3"
        Label12.Text = "Desde"
        Label13.Text = "Hasta"
        CheckBox3.Text = "MOSTRAR TODOS LOS REGISTROS"
        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"
        ' Chr(34) is the double-quote character, used as the caption of the three small buttons
        ' that clear a sort key.
        cmdLimpiar1.Text = Chr(34)
        cmdLimpiar2.Text = Chr(34)
        cmdLimpiar3.Text = Chr(34)
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    '------------------------------------------------------------------------------------------------
    Private Sub cargarcombobox1()
        ' These six labels must match the Case strings in ArmarOrden (case is ignored), or
        ' selecting one produces no sort column.
        ComboBox1.Items.Add("NROTRANSFERENCIA")
        ComboBox1.Items.Add("TIPOCOMPROBANTE")
        ComboBox1.Items.Add("FECHATRANSFERENCIA")
        ComboBox1.Items.Add("CANTIDAD")
        ComboBox1.Items.Add("COSTO")
        ComboBox1.Items.Add("TOTALTRANSFERENCIA")
    End Sub
    '------------------------------------------------------------------------------------------------
    Private Sub cargarcombobox2()
        ' Same list as ComboBox1, so any key can be chosen at any level;
        ' ComboBox2_SelectedIndexChanged rejects a repeat of the first key.
        ComboBox2.Items.Add("NROTRANSFERENCIA")
        ComboBox2.Items.Add("TIPOCOMPROBANTE")
        ComboBox2.Items.Add("FECHATRANSFERENCIA")
        ComboBox2.Items.Add("CANTIDAD")
        ComboBox2.Items.Add("COSTO")
        ComboBox2.Items.Add("TOTALTRANSFERENCIA")
    End Sub
    '------------------------------------------------------------------------------------------------
    Private Sub cargarcombobox3()
        ' Same list again; ComboBox3_SelectedIndexChanged rejects a repeat of either earlier key.
        ComboBox3.Items.Add("NROTRANSFERENCIA")
        ComboBox3.Items.Add("TIPOCOMPROBANTE")
        ComboBox3.Items.Add("FECHATRANSFERENCIA")
        ComboBox3.Items.Add("CANTIDAD")
        ComboBox3.Items.Add("COSTO")
        ComboBox3.Items.Add("TOTALTRANSFERENCIA")
    End Sub
    '------------------------------------------------------------------------------------------------
    Private Sub cargarcombobox7()
        ' Item 0 describes MONEDA1 and item 1 describes MONEDA2; ComboBox7_SelectedIndexChanged
        ' relies on this order to map the index back to a currency code.
        ComboBox7.Items.Add(sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo, True))
        ComboBox7.Items.Add(sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA2, EmpCodigo, True))
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub MovimientoTransferencias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar must run before any use of the combos, since it loads their items and picks the
        ' currency. Configuraciones runs last and restores the saved window state and colors.
        Call AsignarEventos(Me)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Long = 0)
        ' Opens the BuscarCodigo dialog over one table and leaves the chosen key in
        ' Campo_clave_tablas, which stays 0 when the dialog does not end with OK. The table and
        ' column names travel through the shared variables CodigoBus, NumCodigoBus, DescripcionBus
        ' and NombretablaBus, which are assigned before ShowDialog.
        Dim buscarcodigoForm As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Dim resultado_buscador As parametros

        Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        buscarcodigoForm.Text = nombre_tabla
        buscarcodigoForm.ShowDialog()
        If buscarcodigoForm.DialogResult = DialogResult.OK Then
            resultado_buscador = buscarcodigoForm.ResultadoBusqueda
            Campo_clave_tablas = resultado_buscador.CodBuscar
        End If
        ' ShowDialog does not dispose a modal form when it closes, so the form is disposed here
        ' once the result has been read.
        buscarcodigoForm.Dispose()
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter moves to the next range field. An asterisk opens the branch lookup; when it
        ' returns a key, the key goes into Tag, the branch number into the text and the
        ' description into Label18. The asterisk then becomes 0 and is marked handled, so it is
        ' never typed into the box.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key is taken as no choice, so the field keeps what it already held.
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Upper end of the first branch range, with the same Enter and asterisk handling as
        ' TextBox1; the description goes to Label30.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Lower end of the product range. The lookup searches PRODUCTOS and puts the barcode in
        ' the field, which is what ArmarCondicion filters on as P.CODIGOBARRA.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Upper end of the product range, handled like TextBox7; the description goes to Label33.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        ' Lower end of the second branch range, which is filtered as SR.NUMSUCURSAL; the
        ' description goes to Label22.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Upper end of that range; Enter moves on to the date fields.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Date field that accepts only the slash, digits, backspace, Enter and space; any other
        ' key is turned into 0 and discarded.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim NoValido As Object = "/0123456789" & Chr(8) & Chr(13) & Chr(32)
        If InStr(NoValido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                ' A slash is appended when a digit arrives at length 2 or 5. Typing 1, 2 and 3
                ' gives "12/3", and eight digits fill a two-two-four layout without typing any
                ' slash.
                If TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5 Then
                    TextBox15.AppendText("/")
                End If
            End If
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filtering as TextBox15; Enter from here moves to the Mostrar button.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim NoValido As Object = "/0123456789" & Chr(8) & Chr(13) & Chr(32)
        If InStr(NoValido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5 Then
                    TextBox16.AppendText("/")
                End If
            End If
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down walk the eight range fields in a ring: TextBox1, 2, 7, 8, 9, 10, 15, 16,
        ' then back to TextBox1, with Up going the other way.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        ' Down from the last field wraps back to TextBox1, which closes the ring.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The steps must run in this order: an invalid range stops everything, and
        ' MovimientoAjustes reads the condiciones and orden strings that the two builders have
        ' just produced.
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            MovimientoAjustes()
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ArmarCondicion()
        ' Starting from empty keeps the filters of an earlier run from carrying over.
        condiciones = ""
        If CheckBox3.Checked = False Then
            ' Each call takes the text built so far and returns it with one column's range added
            ' from the given from/to boxes. The column names use the prefixes S, P, SR and T, and
            ' only the date column passes 1 as the last argument.
            condiciones = Me.sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
            condiciones = Me.sentFuncion.armar_condiciones_informe(condiciones, "P.CODIGOBARRA", TextBox7, TextBox8, 15, 0)
            condiciones = Me.sentFuncion.armar_condiciones_informe(condiciones, "SR.NUMSUCURSAL", TextBox9, TextBox10, 10, 0)
            condiciones = Me.sentFuncion.armar_condiciones_informe(condiciones, "T.FECHA", TextBox15, TextBox16, 10, 1)
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Sub ArmarOrden()
        Dim Cond_complementarias1 As String
        Dim Cond_complementarias2 As String
        Dim Cond_complementarias3 As String
        orden = ""
        ' Each combo label maps to a column: FECHATRANSFERENCIA becomes FECHA, COSTO becomes
        ' COSTOULTIMO, and the others keep their names. With no selection, the variable stays
        ' Nothing.
        Select Case ComboBox1.SelectedItem
            Case "NROTRANSFERENCIA"
                Cond_complementarias1 = "NROTRANSFERENCIA"
            Case "TIPOCOMPROBANTE"
                Cond_complementarias1 = "TIPOCOMPROBANTE"
            Case "FECHATRANSFERENCIA"
                Cond_complementarias1 = "FECHA"
            Case "CANTIDAD"
                Cond_complementarias1 = "CANTIDAD"
            Case "COSTO"
                Cond_complementarias1 = "COSTOULTIMO"
            Case "TOTALTRANSFERENCIA"
                Cond_complementarias1 = "TOTALTRANSFERENCIA"
        End Select

        Select Case ComboBox2.SelectedItem
            Case "NROTRANSFERENCIA"
                Cond_complementarias2 = "NROTRANSFERENCIA"
            Case "TIPOCOMPROBANTE"
                Cond_complementarias2 = "TIPOCOMPROBANTE"
            Case "FECHATRANSFERENCIA"
                Cond_complementarias2 = "FECHA"
            Case "CANTIDAD"
                Cond_complementarias2 = "CANTIDAD"
            Case "COSTO"
                Cond_complementarias2 = "COSTOULTIMO"
            Case "TOTALTRANSFERENCIA"
                Cond_complementarias2 = "TOTALTRANSFERENCIA"
        End Select

        Select Case ComboBox3.SelectedItem
            Case "NROTRANSFERENCIA"
                Cond_complementarias3 = "NROTRANSFERENCIA"
            Case "TIPOCOMPROBANTE"
                Cond_complementarias3 = "TIPOCOMPROBANTE"
            Case "FECHATRANSFERENCIA"
                Cond_complementarias3 = "FECHA"
            Case "CANTIDAD"
                Cond_complementarias3 = "CANTIDAD"
            Case "COSTO"
                Cond_complementarias3 = "COSTOULTIMO"
            Case "TOTALTRANSFERENCIA"
                Cond_complementarias3 = "TOTALTRANSFERENCIA"
        End Select
        ' Trim of Nothing gives an empty string, so an unchosen key counts as empty. Keys 2 and 3
        ' are added, each after a comma, only when key 1 is set. For example, key 1
        ' FECHATRANSFERENCIA with CheckBox4 unchecked and key 2 COSTO with CheckBox5 checked give
        ' " FECHA DESC, COSTOULTIMO ".
        If Not Trim(Cond_complementarias1).Length = 0 Then
            If Not Trim(Cond_complementarias1).Length = 0 Then
                orden = orden & " " & Cond_complementarias1 & ""
                If CheckBox4.Checked = False Then orden = orden & " DESC"
            End If
            If Not Trim(Cond_complementarias2).Length = 0 Then
                orden = orden & ", " & Cond_complementarias2 & " "
                If CheckBox5.Checked = False Then orden = orden & " DESC"
            End If
            If Not Trim(Cond_complementarias3).Length = 0 Then
                orden = orden & ", " & Cond_complementarias3 & " "
                If CheckBox6.Checked = False Then orden = orden & " DESC"
            End If
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Function Validaciones() As Boolean


        ' Each pair is checked only when both ends hold text. When both are numeric they are
        ' compared by value; otherwise they are compared as text, ignoring case. So "10" against
        ' "9" fails because 10 > 9, while "A10" against "A9" passes because the text "A10" sorts
        ' before "A9".
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    ' Returning at the first bad pair leaves focus on that pair's upper end and
                    ' skips the later checks.
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text) Then
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            Else
                If TextBox7.Text > TextBox8.Text Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox9.Text) And IsNumeric(TextBox10.Text) Then
                If Val(TextBox9.Text) > Val(TextBox10.Text) Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox10.Focus()
                    Return False
                End If
            Else
                If TextBox9.Text > TextBox10.Text Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox10.Focus()
                    Return False
                End If
            End If
        End If

        ' Each non-empty date goes through CDate and is written back, so the field holds the date
        ' as the current culture formats it. CDate throws on text it cannot read, and that failure
        ' becomes the message.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Call Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try
            End If
            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Call Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            ' The range check runs only when both dates are filled, and it compares real dates, so
            ' day and month order comes from CDate rather than from the text.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Call Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' descripcion_rango fills Label18 with the branch description for the typed number, and
        ' validacion_rango_informe checks the pair TextBox1 to TextBox2. Each result goes to
        ' Mensaje, which shows nothing for "0".
        Call Mensaje(Me.sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Call Mensaje(Me.sentFuncion.validacion_rango_informe(TextBox1, TextBox2))

    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Leaving either end of a range re-checks the whole pair, so a reversed range can be
        ' corrected from either side.
        Call Mensaje(Me.sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Call Mensaje(Me.sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Same two checks for the product range, looked up by barcode in PRODUCTOS.
        Call Mensaje(Me.sentFuncion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Call Mensaje(Me.sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Mensaje(Me.sentFuncion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Call Mensaje(Me.sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Same two checks for the second branch range.
        Call Mensaje(Me.sentFuncion.descripcion_rango(TextBox9, Label22, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Call Mensaje(Me.sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(Me.sentFuncion.descripcion_rango(TextBox10, Label34, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Call Mensaje(Me.sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        ' Normalizes the date through CDate and warns when it falls after the upper date.
        ' Validated cannot cancel leaving the field, so focus is only moved back, and Validaciones
        ' checks the dates again before the report runs.
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Call Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        ' Mirrors TextBox15_Validated from the upper end, warning when the lower date is later.
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Call Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            Finally
            End Try
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' A second key needs a first one. With ComboBox1 empty, the items are reloaded, which
        ' drops the selection, and focus returns to ComboBox1. A repeat of the first key is
        ' cleared; that raises this handler again, but the texts then differ and nothing more
        ' happens.
        If ComboBox1.Text.Trim.Length = 0 Then
            Call Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            Call cargarcombobox2()
            ComboBox1.Focus()
            Return
        End If
        If ComboBox2.Text = ComboBox1.Text Then
            ComboBox2.SelectedIndex = -1
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Same rule one level down: a third key needs a second one, and it may not repeat either
        ' earlier key.
        If ComboBox2.Text.Trim.Length = 0 Then
            Call Mensaje("Debe empezar por el Criterio 1, 2,...")
            ComboBox3.Items.Clear()
            Call cargarcombobox3()
            ComboBox2.Focus()
            Return
        End If
        If ComboBox3.Text = ComboBox1.Text Or ComboBox3.Text = ComboBox2.Text Then
            ComboBox3.SelectedIndex = -1
        End If
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ' Orden 1 can only be cleared while Orden 2 is empty, as Orden 2 only while Orden 3 is.
        If ComboBox2.Text.Trim.Length = 0 Then
            ComboBox1.SelectedIndex = -1
            ComboBox1.Focus()
        Else
            Call Mensaje("Debe eliminar primero el Criterio 2")
            If ComboBox2.Enabled Then ComboBox2.Focus()
        End If
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length = 0 Then
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
            Return
        Else
            Call Mensaje("Debe eliminar primero el Criterio 3")
            If ComboBox3.Enabled Then ComboBox3.Focus()
        End If
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ' Nothing depends on the third key, so it can always be cleared.
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Maps the chosen description back to a currency code by asking for CODMONEDA where
        ' NUMMONEDA is MONEDA1 or MONEDA2. With no selection (-1), the previous code is kept.
        Select Case ComboBox7.SelectedIndex
            Case 0
                moneda_informe = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo, True)
            Case 1
                moneda_informe = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA2, EmpCodigo, True)
        End Select
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click

    End Sub

    ''' <summary>
    ''' Shows the lines of the order transfers of the ranges (condiciones) in the currency of
    ''' ComboBox7, at its last rate, in the order that ArmarOrden built.
    ''' </summary>
    Public Sub MovimientoAjustes()
        ' Relies on cmdMostrar_Click having just rebuilt condiciones and orden. The date texts are
        ' passed as Validaciones left them after CDate normalization, and ComboBox7.Text carries
        ' the currency description the user sees.
        MostrarInforme(New Reportes.infMovimientoTransferencias, informe.InfMovimientoOrdenTransferencias(moneda_informe, ComboBox7.Text, "", CANDECIMALESIMPORTE, TextBox15.Text, TextBox16.Text, condiciones, orden))
    End Sub
End Class
End Namespace
