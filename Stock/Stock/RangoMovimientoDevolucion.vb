' Collects range filters for a report of return movements: branch, barcode, product description,
' client and return date, plus a report currency with its rate and up to three sort keys. On load
' the form styles its controls, resets the criteria and loads the default currency, then applies
' the window state and gradient colours saved in ElriVo.xml; closing writes them back. Pressing
' '*' in a code box opens a lookup dialog, which leaves the chosen key in campo_clave_tablas for
' the handler to read. Mostrar runs Validaciones, then ArmarCondicion and ArmarOrden, whose
' strings MovimientoDevolucion hands to the report.
Imports System.Windows
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports Funcion.Funcion
Imports Funcion.Sistema
Namespace stock
Partial Public Class RangoMovimientoDevolucion
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL fragments built by ArmarCondicion. Each fragment starts with "AND" and ends with a
    ''' space, so they join by simple concatenation but can only follow an existing condition.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Comma-separated sort list without the ORDER BY keyword, built by ArmarOrden; empty when no
    ''' first sort criterion is chosen.
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Key returned by the last lookup dialog. Buscar_Tabla and buscar_producto set it to 0 before
    ''' showing the dialog, so it stays 0 when the user cancels; the TextBox13 handler tests for
    ''' that value.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Names of the two gradient colours. ColorChanged fills them and the Closing handler writes
    ''' them into ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Set by DecimalMoneda to 0 or CANDECIMALESIMPORTE, depending on the DECIMALES column of the
    ''' selected currency.
    ''' </summary>
    Dim candecimales As Integer

    ''' <summary>
    ''' Both colour pickers share this handler. Refresh forces OnPaintBackground to redraw the whole
    ''' gradient with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh() ' Actualizar el control 
        ' The colour is stored by Color.Name and restored by name, or from the hex ARGB value that
        ' Color.Name gives for a custom colour.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' over the whole client area. LinearGradientBrush throws when the rectangle has zero width or
    ''' height, for example while the form is minimized; the empty Catch then skips painting for
    ''' that pass. Finally disposes the brush only when it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim LBrush As Brush
        Try
            ' Creamos el efecto LinerarGradian para el fondo del Formulario 
            LBrush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            ' Pintamos el Control  
            e.Graphics.FillRectangle(LBrush, ClientRectangle)
        Catch
        Finally
            ' Finalizamos el LBrush
            If Not (LBrush Is Nothing) Then LBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched across ClientRectangle, so the whole form must be repainted on
    ''' resize; otherwise only the newly exposed strip would be painted and the old gradient would
    ''' remain elsewhere.
    ''' </summary>
    Private Sub RangoMovimientoDevolucion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Settings come from ElriVo.xml beside the executing assembly, under configuration/Usuario,
    ''' as add elements with key and value. A value of "1" for MovimientoDevolucion means maximized;
    ''' anything else means normal.
    ''' </summary>
    Sub Configuraciones()
        Dim assembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Text As String = assembly.Location
        Dim sDirectorio = Text
        sDirectorio = System.IO.Path.GetDirectoryName(Text)
        ' The file name is fixed and sits next to the executing assembly, so Configuraciones and
        ' the Closing handler always read and write the same file.
        Dim fInfo As New System.IO.FileInfo(sDirectorio & "\ElriVo.xml")
        Dim elDocumento As New Xml.XmlDocument
        ' XmlDocument.Load throws when the file is missing or malformed, and nothing here catches
        ' it, so the exception leaves the Load handler.
        elDocumento.Load(fInfo.FullName)
        Dim Node As Xml.XmlNode
        ' XmlNode.Item returns Nothing when the named child element is absent, so the loop needs
        ' both configuration and Usuario to exist.
        For Each Node In elDocumento.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                ' Entries are matched by key only, so their order in the file does not matter; an
                ' add element without a key attribute would make GetNamedItem return Nothing here.
                If Node.Attributes.GetNamedItem("key").Value = "MovimientoDevolucion" Then
                    If Node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' AColor turns the stored string back into a Color, reading the same form that
                ' ColorChanged stores through Color.Name.
                If Node.Attributes.GetNamedItem("key").Value = "MovimientoDevolucionColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Node.Attributes.GetNamedItem("key").Value = "MovimientoDevolucionColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reopens the same file and overwrites the value of the three keys
    ''' it knows. Only existing add entries are updated, so a key absent from the file is never
    ''' created and that setting is not kept.
    ''' </summary>
    Private Sub RangoMovimientoDevolucion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Text As String = assembly.Location
        Dim sDirectorio = Text
        sDirectorio = System.IO.Path.GetDirectoryName(Text)
        Dim fInfo As New System.IO.FileInfo(sDirectorio & "\ElriVo.xml")
        Dim elDocumento As New Xml.XmlDocument
        elDocumento.Load(fInfo.FullName)
        Dim Node As Xml.XmlNode
        For Each Node In elDocumento.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = "MovimientoDevolucion" Then
                    ' Any state other than Maximized, including Minimized, is stored as "0", which
                    ' Configuraciones restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = "MovimientoDevolucionColor1" Then
                    Node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = "MovimientoDevolucionColor2" Then
                    Node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document, so all other entries are written back as they were loaded.
        elDocumento.Save(fInfo.FullName)
    End Sub

    ''' <summary>
    ''' Styles the direct children of the given control and hooks Salir to each child's KeyPress so
    ''' Esc closes the form. It does not recurse, so controls nested inside a GroupBox or panel keep
    ''' their own font and colour and get no Esc handler. Types are matched by exact runtime type
    ''' name, so a derived control whose type name differs is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim tamanoFuente1 As Single
        Dim tamanoFuente2 As Single
        Dim tamanoFuente3 As Single
        Dim tamanoFuente4 As Single
        ' Each size is the configured value plus a quarter point; for a TAMANO1 of 8 the fonts
        ' become 8.25 points. The Double result is narrowed to Single on assignment.
        tamanoFuente1 = CDbl(TAMANO1) + 0.25
        tamanoFuente2 = CDbl(TAMANO2) + 0.25
        tamanoFuente3 = CDbl(TAMANO3) + 0.25
        tamanoFuente4 = CDbl(TAMANO4) + 0.25
        Dim elemento As Control
        For Each elemento In elControl.Controls
            AddHandler elemento.KeyPress, AddressOf Me.Salir
            If elemento.GetType.Name = "TextBox" _
            Or elemento.GetType.Name = "RadioButton" _
            Or elemento.GetType.Name = "TxtConta" _
            Or elemento.GetType.Name = "ComboBox" Then
                ' The last argument is the GDI character set; 0 selects the ANSI character set.
                elemento.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The colour is rebuilt from the red, green and blue parts of CONCOLOR1. FromArgb
                ' with three arguments gives an opaque colour.
                elemento.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If elemento.GetType.Name = "Label" Or elemento.GetType.Name = "GroupBox" Then
                elemento.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If elemento.GetType.Name = "CheckBox" Then
                elemento.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If elemento.GetType.Name = "Button" Then
                elemento.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs in addition to each text box's own KeyPress handler, because AsignarEventos adds it to
    ''' every direct child. Code 27 is Esc.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The string "0" means "no message", which lets callers pass the return value of the Funcion
    ''' helpers straight in without testing it first.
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
    ''' Resets every criterion to its starting state. The date-to box is set to today before
    ''' MonedaPredeterminada runs, because the rate it loads is looked up for that date. TextBox13
    ''' is not cleared here; MonedaPredeterminada rebinds it to the default currency. CheckBox3
    ''' keeps its state.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label2.Text = ""
        Label6.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Label34.Text = ""
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        ' The cargarcombobox methods only add items, so the lists are cleared first to avoid
        ' duplicates on each call.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        cargarcombobox1()
        cargarcombobox2()
        cargarcombobox3()
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        campo_clave_tablas = 0
        ' Restores the default number of decimals for the rate box; DecimalMoneda may lower it to
        ' 0 once the currency is known.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label10.Text = "Hasta Sucursal"
        Label4.Text = "Desde Codigo"
        Label12.Text = "Hasta Codigo"
        Label5.Text = "Desde Descripcion"
        Label13.Text = "Hasta Descripcion"
        Label3.Text = "Desde Cliente"
        Label17.Text = "Hasta Cliente"
        Label8.Text = "Desde Fecha"
        Label19.Text = "Hasta Fecha"
        Label11.Text = "Moneda Informe"
        Label7.Text = "Cotizacion"
        Label14.Text = "Orden 1"
        Label15.Text = "Orden 2"
        Label16.Text = "Orden 3"
        CheckBox3.Text = "TODOS"
        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"
        ' Chr(34) is the double quotation mark, used as the caption of the three small buttons
        ' that clear a sort criterion.
        cmdLimpiar1.Text = Chr(34)
        cmdLimpiar2.Text = Chr(34)
        cmdLimpiar3.Text = Chr(34)
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' The items are column names that ArmarOrden copies verbatim into the sort list, so these
    ''' three lists and the Select Case blocks in ArmarOrden must hold the same names.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("NROCOMPROBANTE")
        ComboBox1.Items.Add("TIPOCOMPROBANTE")
        ComboBox1.Items.Add("FECHADEVOLUCION")
        ComboBox1.Items.Add("CLIENTE")
        ComboBox1.Items.Add("CANTIDAD")
        ComboBox1.Items.Add("COSTOULTIMO")
        ComboBox1.Items.Add("TOTALDEVOLUCION")
    End Sub
    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("NROCOMPROBANTE")
        ComboBox2.Items.Add("TIPOCOMPROBANTE")
        ComboBox2.Items.Add("FECHADEVOLUCION")
        ComboBox2.Items.Add("CLIENTE")
        ComboBox2.Items.Add("CANTIDAD")
        ComboBox2.Items.Add("COSTOULTIMO")
        ComboBox2.Items.Add("TOTALDEVOLUCION")
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("NROCOMPROBANTE")
        ComboBox3.Items.Add("TIPOCOMPROBANTE")
        ComboBox3.Items.Add("FECHADEVOLUCION")
        ComboBox3.Items.Add("CLIENTE")
        ComboBox3.Items.Add("CANTIDAD")
        ComboBox3.Items.Add("COSTOULTIMO")
        ComboBox3.Items.Add("TOTALDEVOLUCION")
    End Sub
    ''' <summary>
    ''' Order matters here: styling first, then Limpiar, which loads data and the default currency,
    ''' then captions, and Configuraciones last so the saved window state and colours override the
    ''' designer values.
    ''' </summary>
    Private Sub RangoMovimientoDevolucion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Me.Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Enter moves through the fields in a fixed order (1, 2, 7, 8, 9, 10, 3, 4, 15, 16, 13, rate,
    ''' Mostrar). '*' opens the branch lookup; the box is then bound to the code for the chosen key,
    ''' and its description goes to Label18. A returned "0" is shown as blank. Handled stops the '*'
    ''' from being typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox2.Focus()
        End If
        If Tecla = 42 Then
            Dim rs As New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 1)
            ' A second binding on the same Text property would throw, so the old binding is
            ' removed first.
            TextBox1.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' "Table.NUMCODIGO" means the NUMCODIGO column of the first table, which is named
            ' Table in the returned DataSet.
            TextBox1.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        ' A key whose character code is 0 is swallowed as well.
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as TextBox1 for the branch "to" code, with the description in Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox7.Focus()
        End If
        If Tecla = 42 Then
            Dim rs As New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 1)
            TextBox2.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Client "from" lookup. The description is the trimmed surname and first name joined with a
    ''' comma, computed in SQL, and it is shown in Label2.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox4.Focus()
        End If
        If Tecla = 42 Then
            Dim rs As New DataSet
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 1)
            TextBox3.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label2.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            If Label2.Text = "0" Then
                Label2.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Client "to" lookup with the same description expression, shown in Label6; Enter moves on to
    ''' the date-from box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox15.Focus()
        End If
        If Tecla = 42 Then
            Dim rs As New DataSet
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 1)
            TextBox4.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Barcode "from" box. '*' opens the product dialog of buscar_producto instead of Buscar_Tabla,
    ''' then binds the barcode of the chosen product and shows its description in Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox8.Focus()
        End If
        If Tecla = 42 Then
            Dim rs As New DataSet
            buscar_producto()
            TextBox7.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Barcode "to" box, with the description in Label33. TextBox7 and TextBox8 give the barcode
    ''' range in ArmarCondicion.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox9.Focus()
        End If
        If Tecla = 42 Then
            Dim rs As New DataSet
            buscar_producto()
            TextBox8.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' This product lookup matters mostly for its label: ArmarCondicion filters on the description
    ''' in Label22, not on the code typed here.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox10.Focus()
        End If
        If Tecla = 42 Then
            Dim rs As New DataSet
            buscar_producto()
            TextBox9.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label22.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label22.Text = "0" Then
                Label22.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Its description in Label34 is the upper end of the description range; Enter wraps on to the
    ''' client boxes.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox3.Focus()
        End If
        If Tecla = 42 Then
            Dim rs As New DataSet
            buscar_producto()
            TextBox10.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label34.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label34.Text = "0" Then
                Label34.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts only digits, '/', space, backspace and Enter. KeyPress runs before the character is
    ''' inserted, so a digit typed when the text holds 2 or 5 characters first gets a '/' appended:
    ''' typing 1, 5, 0 gives "15/0". Any other key sets Tecla to 0 and is dropped through Handled.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim ValidaNumeros As Object = "/0123456789" & Chr(8) & Chr(13) & " "
        If InStr(ValidaNumeros, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla >= 48 And Tecla <= 57 And (TextBox15.Text.Length() = 2 Or TextBox15.Text.Length() = 5) Then
                TextBox15.AppendText("/")
            End If
            If Tecla = 13 Then
                TextBox16.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same date masking as TextBox15; Enter moves on to the currency code.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim ValidaNumeros As Object = "/0123456789" & Chr(8) & Chr(13) & " "
        If InStr(ValidaNumeros, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla >= 48 And Tecla <= 57 And (TextBox16.Text.Length() = 2 Or TextBox16.Text.Length() = 5) Then
                TextBox16.AppendText("/")
            End If
            If Tecla = 13 Then
                TextBox13.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Currency code box. It accepts letters, including Spanish accented ones, digits, a few
    ''' symbols, space, backspace, Enter and '*'. '*' is not typed; it opens the currency lookup
    ''' and, only when a currency was chosen, stores its internal key in Tag, shows its visible
    ''' number as text and its description in Label9. Tag is what MonedaCotizacion and DecimalMoneda
    ''' read.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim ValidaChar As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(ValidaChar, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda1.Focus()
            End If
            If Tecla = 42 Then
                Tecla = 0
                campo_clave_tablas = 0
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
                If campo_clave_tablas <> 0 Then
                    TextBox13.Tag = CStr(campo_clave_tablas)
                    TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                    Label9.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                End If
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the rate ends the Enter chain on the Mostrar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            cmdMostrar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Up and Down walk the same order as Enter; Up here wraps to the rate box and Down on the rate
    ''' box wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox7.Focus()
        End If
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox10.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox4.Focus()
        End If
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox15.Focus()
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox8.Focus()
        End If
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox9.Focus()
        End If
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox8.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox10.Focus()
        End If
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox3.Focus()
        End If
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox4.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox16.Focus()
        End If
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox15.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox13.Focus()
        End If
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox16.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda1.Focus()
        End If
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox13.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox1.Focus()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Order is required: Validaciones rewrites the date boxes as parsed dates, and ArmarCondicion
    ''' then relies on that.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            MovimientoDevolucion()
        End If
    End Sub
    ''' <summary>
    ''' Doubles single quotes so a value stays inside its '...' SQL literal; O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            If (TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0) Then
                condiciones &= "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox2.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones &= "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox1.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones &= "AND S.NUMSUCURSAL <= '" & SinComillas(TextBox2.Text.Trim) & "' "
            End If

            If (TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0) Then
                condiciones &= "AND P.CODIGOBARRA >= '" & SinComillas(TextBox7.Text.Trim) & "' AND P.CODIGOBARRA <= '" & SinComillas(TextBox8.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones &= "AND P.CODIGOBARRA >= '" & SinComillas(TextBox7.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones &= "AND P.CODIGOBARRA <= '" & SinComillas(TextBox8.Text.Trim) & "' "
            End If

            ' The description range comes from the labels filled by the TextBox9 and TextBox10
            ' lookups, not from anything typed.
            If (Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length <> 0) Then
                condiciones &= "AND P.DESPRODUCTO >= '" & SinComillas(Label22.Text.Trim) & "' AND P.DESPRODUCTO <= '" & SinComillas(Label34.Text.Trim) & "' "
            End If
            If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length = 0 Then
                condiciones &= "AND P.DESPRODUCTO >= '" & SinComillas(Label22.Text.Trim) & "' "
            End If
            If Label22.Text.Trim.Length = 0 And Label34.Text.Trim.Length <> 0 Then
                condiciones &= "AND P.DESPRODUCTO <= '" & SinComillas(Label34.Text.Trim) & "' "
            End If

            If (TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0) Then
                condiciones &= "AND C.NUMCLIENTE >= '" & SinComillas(TextBox3.Text.Trim) & "' AND C.NUMCLIENTE <= '" & SinComillas(TextBox4.Text.Trim) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones &= "AND C.NUMCLIENTE >= '" & SinComillas(TextBox3.Text.Trim) & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones &= "AND C.NUMCLIENTE <= '" & SinComillas(TextBox4.Text.Trim) & "' "
            End If

            ' CDate cannot fail here only because Validaciones already ran and rewrote both date
            ' boxes with parsed dates. The date enters the SQL text in the yyyyMMdd form.
            If (TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0) Then
                ' The date is written as eight digits (year, month, day) with the invariant
                ' culture, so the SQL text does not depend on the regional settings.
                condiciones &= "AND D.FECHADEVOLUCION >= '" & CDate(TextBox15.Text.Trim).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "' AND D.FECHADEVOLUCION <= '" & CDate(TextBox16.Text.Trim).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "' "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones &= "AND D.FECHADEVOLUCION >= '" & CDate(TextBox15.Text.Trim).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "' "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones &= "AND D.FECHADEVOLUCION <= '" & CDate(TextBox16.Text.Trim).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "' "
            End If

        End If
    End Sub
    ''' <summary>
    ''' Builds the sort list from the three combos. Without a first criterion it stays empty, even
    ''' when the second or third is set. Each key is ascending unless its Asc box is unchecked.
    ''' Example: CLIENTE with CheckBox4 cleared, then CANTIDAD with CheckBox5 checked, gives "
    ''' CLIENTE DESC, CANTIDAD ".
    ''' </summary>
    Sub ArmarOrden()
        orden = ""
        Dim orden1 As String
        Dim orden2 As String
        Dim orden3 As String
        ' With no selection, SelectedItem is Nothing, no case matches and orden1 stays unassigned.
        Select Case ComboBox1.SelectedItem
            Case "NROCOMPROBANTE"
                orden1 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                orden1 = "TIPOCOMPROBANTE"
            Case "FECHADEVOLUCION"
                orden1 = "FECHADEVOLUCION"
            Case "CLIENTE"
                orden1 = "CLIENTE"
            Case "CANTIDAD"
                orden1 = "CANTIDAD"
            Case "COSTOULTIMO"
                orden1 = "COSTOULTIMO"
            Case "TOTALDEVOLUCION"
                orden1 = "TOTALDEVOLUCION"
        End Select
        Select Case ComboBox2.SelectedItem
            Case "NROCOMPROBANTE"
                orden2 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                orden2 = "TIPOCOMPROBANTE"
            Case "FECHADEVOLUCION"
                orden2 = "FECHADEVOLUCION"
            Case "CLIENTE"
                orden2 = "CLIENTE"
            Case "CANTIDAD"
                orden2 = "CANTIDAD"
            Case "COSTOULTIMO"
                orden2 = "COSTOULTIMO"
            Case "TOTALDEVOLUCION"
                orden2 = "TOTALDEVOLUCION"
        End Select
        Select Case ComboBox3.SelectedItem
            Case "NROCOMPROBANTE"
                orden3 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                orden3 = "TIPOCOMPROBANTE"
            Case "FECHADEVOLUCION"
                orden3 = "FECHADEVOLUCION"
            Case "CLIENTE"
                orden3 = "CLIENTE"
            Case "CANTIDAD"
                orden3 = "CANTIDAD"
            Case "COSTOULTIMO"
                orden3 = "COSTOULTIMO"
            Case "TOTALDEVOLUCION"
                orden3 = "TOTALDEVOLUCION"
        End Select
        ' Trim from the Visual Basic runtime returns an empty string for Nothing, so the Length
        ' tests also work for unassigned keys.
        If Trim(orden1).Length <> 0 Then
            If Trim(orden1).Length <> 0 Then
                orden &= " " & orden1 & ""
                If CheckBox4.Checked = False Then
                    orden &= " DESC"
                End If
            End If
            If Trim(orden2).Length <> 0 Then
                orden &= ", " & orden2 & " "
                If CheckBox5.Checked = False Then
                    orden &= " DESC"
                End If
            End If
            If Trim(orden3).Length <> 0 Then
                orden &= ", " & orden3 & " "
                If CheckBox6.Checked = False Then
                    orden &= " DESC"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows a message, focuses the field and
    ''' returns False. True is returned only when every range is ordered, the dates parse, and both
    ''' currency and rate are filled.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If (TextBox1.Text.Trim.Length <> 0) And (TextBox2.Text.Trim.Length <> 0) Then
            ' When both values are numeric they are compared as numbers: 9 and 10 pass, whereas as
            ' text "9" sorts after "10" and would be rejected.
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If
        If (TextBox7.Text.Trim.Length <> 0) And (TextBox8.Text.Trim.Length <> 0) Then
            If IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text) Then
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            Else
                If (TextBox7.Text) > (TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If
        ' Checks the description range shown in the labels, which is the one ArmarCondicion uses.
        If (Label22.Text.Trim.Length <> 0) And (Label34.Text.Trim.Length <> 0) Then
            If IsNumeric(Label22.Text) And IsNumeric(Label34.Text) Then
                If Val(Label22.Text) > Val(Label34.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Label34.Focus()
                    Return False
                End If
            Else
                If (Label22.Text) > (Label34.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Label34.Focus()
                    Return False
                End If
            End If
        End If
        If (TextBox3.Text.Trim.Length <> 0) And (TextBox4.Text.Trim.Length <> 0) Then
            If IsNumeric(TextBox3.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If (TextBox3.Text) > (TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If
        ' Each date box that is not empty is parsed with CDate and written back, which turns it
        ' into the standard short form of the current culture. A text that cannot be parsed stops
        ' validation.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then

            If Not TextBox15.Text.Trim = "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally

                End Try
            End If

            If Not TextBox16.Text.Trim = "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then

                ' The dates are compared as dates, not as text.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        ' Reaching this point means every range passed. The False results below are set through
        ' the function name, and the function then ends.
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Validaciones = False
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Validaciones = False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' The Validated handlers fill the description label for the code and then check the from/to
    ''' pair. Each helper returns text for Mensaje, which shows nothing for "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    ''' <summary>
    ''' For products the column argument has "PRODUCTOACTIVO = 1 AND" before CODIGOBARRA.
    ''' </summary>
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    ''' <summary>
    ''' For TextBox9 and TextBox10 the pair checked is the two description labels, the same pair
    ''' ArmarCondicion filters on.
    ''' </summary>
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label22, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Label22, Label34))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label34, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Label22, Label34))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label2, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    ''' <summary>
    ''' Rewrites a non-empty date in short form and warns, keeping focus, when it falls after the
    ''' date-to. A text that cannot be parsed lands in the Catch. An empty box is left empty,
    ''' meaning no lower bound.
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
    ''' <summary>
    ''' Same check from the other end, except that an empty date-to is reset to today, so this box
    ''' is never blank after it loses focus.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try
        Else
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub
    ''' <summary>
    ''' Checks the currency code and fills Label9, then loads its rate; clearing the code also
    ''' clears the rate.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox13, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox13.Text.Trim <> "" Then
            Me.MonedaCotizacion()
        Else
            TxtMoneda1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Picking criterion 2 before criterion 1 reloads the list, which drops the selection. Choosing
    ''' the same key as criterion 1 is undone. Setting SelectedIndex to -1 raises this event again,
    ''' but the empty text then no longer matches ComboBox1, so it stops.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length() = 0 Then
            Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            cargarcombobox2()
            ComboBox1.Focus()
        Else
            If ComboBox2.Text = ComboBox1.Text Then
                ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Criterion 3 needs criterion 2, which itself needs criterion 1, and it may not repeat either
    ''' of them.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox2.Text.Trim.Length() = 0 Then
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
    ''' Clears criterion 1 without looking at the others; ArmarOrden then ignores criteria 2 and 3
    ''' until a first one is chosen again.
    ''' </summary>
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub
    ''' <summary>
    ''' Criterion 2 can be cleared only after criterion 3, so the chosen criteria always stay
    ''' contiguous from the first.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length() = 0 Then
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3")
            If ComboBox3.Enabled = True Then
                ComboBox3.Focus()
            End If
        End If
    End Sub
    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub
    ''' <summary>
    ''' Loads the highest-priority currency by PRIORIDAD and binds its description, visible number
    ''' and key (in Tag), then fetches its rate. Bindings are cleared first because Limpiar calls
    ''' this again on every reset. Errors are ignored, and Finally warns when no currency ended up
    ''' in the box.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsdesc As New DataSet
            dsdesc = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", dsdesc, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", dsdesc, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", dsdesc, "Table.CODMONEDA"))
            Me.MonedaCotizacion()
        Catch
        Finally
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' DecimalMoneda runs first so the rate box has its number of decimals before the value
    ''' arrives. The rate is looked up for the key in TextBox13.Tag and the date in TextBox16.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet

            Me.DecimalMoneda()
            dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Venta into the box; removing it at once keeps
            ' that value but detaches the box from the DataSet, so the rate can be edited by hand.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Runs after success or failure, so an empty rate always produces a warning.
            If TxtMoneda1.Text.Length() = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Product lookup: sets the search columns, the joined source and the filter before the dialog
    ''' is shown. Colour and size are outer joins wrapped in ISNULL, so a product with no colour or
    ''' size still appears with an empty part. campo_clave_tablas remains 0 unless the dialog
    ''' returns OK.
    ''' </summary>
    Public Sub buscar_producto()
        Dim bc As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' The filter ends at "CODEMPRESA =", so the company value has to be appended after it.
        bc.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        bc.Text = "PRODUCTOS"
        bc.ShowDialog()
        If bc.DialogResult = DialogResult.OK Then
            Dim ResultadoBusqueda As parametros = bc.ResultadoBusqueda
            campo_clave_tablas = ResultadoBusqueda.CodBuscar
        End If
        bc.Dispose()
    End Sub
    ''' <summary>
    ''' Generic lookup used for branches, clients and currencies. It sets the same search settings
    ''' as buscar_producto but no extra filter, and leaves the chosen key in campo_clave_tablas, or
    ''' 0 on cancel.
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, _
                            ByVal nombre_campo_descripcion As String, _
                            ByVal nombre_campo_codigo As String, _
                            ByVal nombre_campo_numcodigo As String, _
                            Optional ByVal orden As Long = 0)
        Dim bc As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        bc.Text = nombre_tabla
        bc.ShowDialog()
        If bc.DialogResult = DialogResult.OK Then
            Dim ResultadoBusqueda As parametros = bc.ResultadoBusqueda
            campo_clave_tablas = ResultadoBusqueda.CodBuscar
        End If
        bc.Dispose()
    End Sub

    ''' <summary>
    ''' The rate box gets decimals only when DecimalPrincipal is true for the company. candecimales
    ''' follows the DECIMALES column of the selected currency, where "0" means none.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox13.Tag), EmpCodigo) = "0" Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
    ''' <summary>
    ''' Shows the lines of the sales returns of the ranges (condiciones) in the order that ArmarOrden built.
    ''' </summary>
    Private Sub MovimientoDevolucion()
        Ver = New VerInformes
        reporte = New Reportes.infMovimientoDevolucion
        ' The date texts go in as typed or rewritten by validation, together with the condition
        ' and sort strings built just before.
        reporte.SetDataSource(informe.infMovimientoDevolucion(TextBox15.Text, TextBox16.Text, condiciones, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        ' Ver and reporte are replaced on every click. Show is not modal, so this form stays
        ' usable and further reports can be opened.
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
