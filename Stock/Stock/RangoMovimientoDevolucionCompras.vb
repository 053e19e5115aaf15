' Gathers filters and sort columns for the purchase-return movement report, then opens that report
' in a viewer window. On load, the form styles its controls, resets the filters, sets captions and
' applies settings saved in ElriVo.xml; the closing handler writes those settings back. Pressing *
' in a code box opens a search dialog that leaves the chosen key in the shared field
' campo_clave_tablas, and the box is then rebound and its description label filled. Mostrar runs
' Validaciones, then ArmarCondicion and ArmarOrden, and passes the resulting condiciones and orden
' strings with the two dates to the report's data source.
Imports System.IO
Imports System.Xml
Imports SentInformes
Namespace stock
''' <summary>
''' Selection form for the report of products returned to suppliers. It holds ranges of branch,
''' product, supplier and return date, a currency and its rate, and three sort criteria. Window
''' state and gradient colors are kept in ElriVo.xml.
''' </summary>
Partial Public Class RangoMovimientoDevolucionCompras
    Dim SentInformes As Informes = New Informes
    ''' <summary>
    ''' Helper instance used by every lookup, description, range-check and currency call in the
    ''' form; buscar_producto declares a local with the same name, which hides this field inside
    ''' that method.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter text that ArmarCondicion rebuilds on every Mostrar click; each piece begins with
    ''' "AND ", so the text reads correctly only when appended after another condition.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Sort list built by ArmarOrden, for example " PROVEEDOR, CANTIDAD  DESC"; it stays empty when
    ''' no first criterion is chosen.
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0

    ''' <summary>
    ''' Key of the row picked in the last search dialog. buscar_tabla and buscar_producto set it to
    ''' 0 before opening the dialog, so 0 means nothing was picked. Every lookup box shares this one
    ''' field and reads it right after its dialog closes.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet

    ''' <summary>
    ''' Names of the two gradient colors; ColorChanged updates them and the closing handler writes
    ''' them to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Decimal count that DecimalMoneda picks from the report currency's DECIMALES value.
    ''' </summary>
    Dim candecimales As Integer

    ''' <summary>
    ''' Repaints so OnPaintBackground draws the gradient with the new colors, then records both
    ''' color names for saving when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives a known color's name, or for any other color its ARGB value as hex
        ' digits; this text is what Configuraciones later passes to AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left color to the
    ''' bottom-right color; the base method is not called, so no default background is painted
    ''' first.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oLinearBrush As System.Drawing.Drawing2D.LinearGradientBrush = Nothing

        ' A zero-size client area, as when the form is minimized, makes the LinearGradientBrush
        ' constructor throw; the empty Catch then skips painting for that pass.
        Try
            'Create a brush that is the same size and shape as the form's 
            'client area, with a gradient based on the properties set in 
            'the designer.
            oLinearBrush = _
                New System.Drawing.Drawing2D.LinearGradientBrush( _
                   Me.ClientRectangle, _
                   Me.TopLeftColor.Color, _
                   Me.BottomRightColor.Color, _
                   System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(oLinearBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if its constructor threw, hence the check; disposing in
            ' Finally frees the GDI+ brush even when FillRectangle fails.
            If Not (oLinearBrush Is Nothing) Then
                oLinearBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is stretched over the client rectangle, so each size change needs a full
    ''' repaint.
    ''' </summary>
    Private Sub MovimientoCompras_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the entries under
    ''' configuration/Usuario keyed to this form. A window value of "1" maximizes and any other
    ''' value gives a normal window; each color value goes through AColor.
    ''' </summary>
    Public Sub Configuraciones()

        ' The file is found next to the assembly's own location, not in the current working
        ' directory.
        Dim assemblyInstance As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim codeBase As String = assemblyInstance.Location
        Dim DirPath As String = codeBase
        DirPath = System.IO.Path.GetDirectoryName(codeBase)

        Dim CongigFile As FileInfo = New FileInfo(DirPath + "\ElriVo.xml")
        Dim configxml As XmlDocument = New XmlDocument
        configxml.Load(CongigFile.FullName)

        ' The indexers pick the first element with each name; if "configuration" or "Usuario" is
        ' missing the indexer returns Nothing and the loop throws.
        For Each ChildNode As XmlNode In configxml("configuration")("Usuario")
            ' Only <add> elements are read; comments and other nodes have different names and are
            ' skipped. An <add> without key or value makes GetNamedItem return Nothing, and the
            ' .Value access then throws.
            If ChildNode.Name = "add" Then
                If ChildNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoDevolucionCompras" Then

                    If ChildNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If ChildNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoDevolucionComprasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(ChildNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If ChildNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoDevolucionComprasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(ChildNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the current window state and color names into the same three entries of ElriVo.xml
    ''' and saves the file. Only entries that already exist are updated; none are added.
    ''' </summary>
    Private Sub MovimientoCompras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assemblyInstance As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim codeBase As String = assemblyInstance.Location
        Dim DirPath As String = codeBase
        DirPath = System.IO.Path.GetDirectoryName(codeBase)

        Dim CongigFile As FileInfo = New FileInfo(DirPath + "\ElriVo.xml")
        Dim configxml As XmlDocument = New XmlDocument
        configxml.Load(CongigFile.FullName)

        For Each ChildNode As XmlNode In configxml("configuration")("Usuario")
            If ChildNode.Name = "add" Then
                If ChildNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoDevolucionCompras" Then

                    ' Any state but Maximized, minimized included, is stored as "0", so
                    ' Configuraciones reopens such a window in normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        ChildNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ChildNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If ChildNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoDevolucionComprasColor1" Then
                    ChildNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If ChildNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoDevolucionComprasColor2" Then
                    ChildNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file from the copy loaded at the start of this handler,
        ' including entries that belong to other forms.
        configxml.Save(CongigFile.FullName)

    End Sub

    ''' <summary>
    ''' Visits the direct children of the given control, hooks Escape handling to each, and sets
    ''' font and fore color by the child's short type name. The method does not recurse, so controls
    ''' nested inside a group box or panel are not visited.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim Fun As New Funcion.Funcion
        ' Each size is the configured value plus a quarter point; a TAMANO1 of 8, for example,
        ' gives 8.25-point text.
        Dim TAM1 As Single = CSng(CDbl(TAMANO1) + 0.25)
        Dim TAM2 As Single = CSng(CDbl(TAMANO2) + 0.25)
        Dim TAM3 As Single = CSng(CDbl(TAMANO3) + 0.25)
        Dim TAM4 As Single = CSng(CDbl(TAMANO4) + 0.25)
        For Each c As Windows.Forms.Control In elControl.Controls
            ' Every direct child gets Salir, so Escape closes the form from any of them; the
            ' boxes' own KeyPress handlers still run alongside it.
            AddHandler c.KeyPress, AddressOf Salir
            ' Matching uses GetType.Name, so input boxes, radio buttons, combos and the custom
            ' TxtConta share size TAM1 and color CONCOLOR1, while a subclass with another name
            ' gets no styling.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Drawing.Font("Microsoft Sans Serif", TAM1, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The configured color value is split into red, green and blue parts by the
                ' helper's ColorRed, ColorGreen and ColorBlue.
                c.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(Principal.CONCOLOR1), Fun.ColorGreen(Principal.CONCOLOR1), Fun.ColorBlue(Principal.CONCOLOR1))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Drawing.Font("Microsoft Sans Serif", TAM2, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(Principal.CONCOLOR2), Fun.ColorGreen(Principal.CONCOLOR2), Fun.ColorBlue(Principal.CONCOLOR2))
            End If
            ' Check boxes reuse the input size TAM1 but take their own color CONCOLOR4; buttons
            ' below use TAM3 and CONCOLOR3.
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Drawing.Font("Microsoft Sans Serif", TAM1, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(Principal.CONCOLOR4), Fun.ColorGreen(Principal.CONCOLOR4), Fun.ColorBlue(Principal.CONCOLOR4))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Drawing.Font("Microsoft Sans Serif", TAM3, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(Principal.CONCOLOR3), Fun.ColorGreen(Principal.CONCOLOR3), Fun.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Escape (character code 27) closes the form, which raises the Closing handler and saves the
    ''' settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Shows a self-hiding popup with the given text. A value of "0" shows nothing, so helper
    ''' results that return "0" can be passed straight in.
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
    ''' Returns every filter to its starting state: range boxes and description labels are emptied,
    ''' all sort directions set to ascending, the sort lists refilled, the Hasta date set to today,
    ''' and the default currency and its rate loaded.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""

        Label2.Text = ""
        Label6.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""

        ' Checked means ascending; ArmarOrden adds DESC only when the matching box is unchecked.
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True

        ' Clearing and refilling the lists drops any selected criterion, so all three start empty.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        cargarcombobox1()
        cargarcombobox2()
        cargarcombobox3()

        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True

        ' Option Strict is off, so the number 0 is stored in this String field as "0".
        campo_clave_tablas = 0

        ' The Hasta date must be set before MonedaPredeterminada, because MonedaCotizacion looks
        ' up the rate for the date in TextBox16.
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips; the &amp; in the button texts makes Alt+M and Alt+L keyboard
    ''' shortcuts.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label10.Text = "Hasta Sucursal"

        Label4.Text = "Desde Cod. Producto"
        Label12.Text = "Hasta Cod. Producto"

        Label3.Text = "Desde Proveedor"
        Label17.Text = "Hasta Proveedor"

        Label8.Text = "Desde Fecha Devolucion"
        Label19.Text = "Hasta Fecha Devolucion"

        Label11.Text = "Moneda Informe"
        Label7.Text = "Cotizacion"

        Label14.Text = "Orden 1"
        Label15.Text = "Orden 2"
        Label16.Text = "Orden 3"

        CheckBox3.Text = "TODOS"

        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"

        ' Each criterion clear button shows a single double-quote character as its caption.
        cmdLimpiar1.Text = """"
        cmdLimpiar2.Text = """"
        cmdLimpiar3.Text = """"

        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")

        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' The item text becomes the column name in the sort list unchanged (see ArmarOrden), so each
    ''' item has to match a column of the report query.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("NROCOMPROBANTE")
        ComboBox1.Items.Add("TIPOCOMPROBANTE")
        ComboBox1.Items.Add("FECHADEVOLUCION")

        ComboBox1.Items.Add("PROVEEDOR")
        ComboBox1.Items.Add("CANTIDAD")
        ComboBox1.Items.Add("COSTOUNITARIO")
        ComboBox1.Items.Add("TOTALDEVOLUCION")
    End Sub

    ''' <summary>
    ''' Holds the same items as ComboBox1, so the SelectedIndexChanged handlers can compare the
    ''' combo texts directly.
    ''' </summary>
    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("NROCOMPROBANTE")
        ComboBox2.Items.Add("TIPOCOMPROBANTE")
        ComboBox2.Items.Add("FECHADEVOLUCION")

        ComboBox2.Items.Add("PROVEEDOR")
        ComboBox2.Items.Add("CANTIDAD")
        ComboBox2.Items.Add("COSTOUNITARIO")
        ComboBox2.Items.Add("TOTALDEVOLUCION")

    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("NROCOMPROBANTE")
        ComboBox3.Items.Add("TIPOCOMPROBANTE")
        ComboBox3.Items.Add("FECHADEVOLUCION")

        ComboBox3.Items.Add("PROVEEDOR")
        ComboBox3.Items.Add("CANTIDAD")
        ComboBox3.Items.Add("COSTOUNITARIO")
        ComboBox3.Items.Add("TOTALDEVOLUCION")
    End Sub

    ''' <summary>
    ''' Styling runs first on the designer's controls, Limpiar then fills the defaults including the
    ''' currency lookup, texto sets the captions, and Configuraciones runs last so the saved window
    ''' state and colors override the designer values.
    ''' </summary>
    Private Sub InformeProductos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()

    End Sub

    ''' <summary>
    ''' Sets the shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus fields to the
    ''' table's column names before the search dialog opens. On OK, the picked key is copied to
    ''' campo_clave_tablas; on cancel the key stays 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim busqueda As BuscarCodigo = New BuscarCodigo
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        campo_clave_tablas = 0
        busqueda.Text = nombre_tabla
        busqueda.ShowDialog()
        If busqueda.DialogResult = DialogResult.OK Then
            Dim res As parametros = busqueda.ResultadoBusqueda
            campo_clave_tablas = res.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its result has been read.
        busqueda.Dispose()

    End Sub
    ''' <summary>
    ''' Enter moves to the next range box. * opens the branch search, binds this box to the chosen
    ''' row's number, puts its description in Label18, and swallows the asterisk by setting Handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox2.Focus()
        End If

        If keyascii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Old bindings are removed first, because adding a second Text binding to the same
            ' control throws.
            Me.TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' The binding path names the table "Table" and its column NUMCODIGO in the returned
            ' dataset; the current row supplies the text.
            Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))

            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' A description of "0" is shown as an empty label.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If

        ' A NUL character (code 0) is discarded.
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works like TextBox1 for the Hasta branch. Enter goes on to TextBox7, following the chain
    ''' branch, product, supplier, dates, currency, rate, Mostrar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox7.Focus()
        End If

        If keyascii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            Me.TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))

            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox4.Focus()
        End If

        If keyascii = 42 Then
            Dim ds As New DataSet
            ' The description argument is an SQL expression rather than a plain column, so the
            ' database builds "surname, name"; for example, APELLIDO "X  " and NOMBRE "Y" give "X,
            ' Y".
            buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", 2)
            Me.TextBox3.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label2.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            If Label2.Text = "0" Then
                Label2.Text = ""
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Hasta supplier box; Enter moves on to the Desde return date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox15.Focus()
        End If

        If keyascii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", 2)
            Me.TextBox4.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Desde product box. The product search fills campo_clave_tablas, and the box is bound to the
    ''' product's bar code. The label shows only DESPRODUCTO, not the combined text seen in the
    ''' search dialog.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox8.Focus()
        End If

        If keyascii = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            Me.TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Works like buscar_tabla, but searches products joined to rubro, color and talle, and limits
    ''' the search through sentencia_where to rows with PRODUCTOACTIVO = 1.
    ''' </summary>
    Sub buscar_producto()
        Dim busqueda As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        ' ISNULL turns a missing color or size into an empty string, so a product with no talle
        ' reads like "SHIRT - MEN - RED - ".
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        ' The inner join keeps only products whose CODRUBRO matches a rubro, while the left outer
        ' joins keep products without color or talle. Color and talle are matched on both their
        ' number and the product's own company column.
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        busqueda.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        busqueda.Text = "PRODUCTOS"
        busqueda.ShowDialog()
        If busqueda.DialogResult = DialogResult.OK Then
            Dim res As parametros = busqueda.ResultadoBusqueda
            campo_clave_tablas = res.CodBuscar
        End If
        busqueda.Dispose()
    End Sub

    ''' <summary>
    ''' Hasta product box; Enter moves on to the Desde supplier box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox3.Focus()
        End If

        If keyascii = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            Me.TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date mask for the Desde date. It accepts digits, "/", "*", Backspace, Enter and space; any
    ''' other key is set to 0 and swallowed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim car_validos As Object

        car_validos = "/0123456789*" & Chr(8) & Chr(13) & Chr(32)

        ' InStr returns 0 when the character is not in the allowed set.
        If InStr(car_validos, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            ' A slash is inserted once the box holds 2 or 5 characters, before the typed character
            ' is added. Example: with "01" typed, pressing "0" leaves "01/0". Backspace and a typed slash skip
            ' this.
            If keyascii >= 48 And keyascii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If
            If keyascii = 13 Then
                TextBox16.Focus()
            End If
            ' * puts today's short date in the box and is itself discarded.
            If keyascii = 42 Then
                TextBox15.Text = Now.ToShortDateString
                keyascii = 0
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same date mask for the Hasta date; Enter moves to the currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim car_validos As Object

        car_validos = "/0123456789*" & Chr(8) & Chr(13) & Chr(32)

        If InStr(car_validos, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii >= 48 And keyascii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/")
            End If
            If keyascii = 13 Then
                TextBox13.Focus()
            End If
            If keyascii = 42 Then
                TextBox16.Text = Now.ToShortDateString
                keyascii = 0
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim car_validos As Object

        ' The currency code box accepts Spanish letters (ñ and accented vowels included), digits,
        ' "/", "&", "#", "@", space, "*", Backspace and Enter.
        car_validos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & Chr(32) & "*"

        If InStr(car_validos, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda1.Focus()
            End If
            If keyascii = 42 Then

                ' The asterisk is swallowed whether or not a currency is picked.
                keyascii = 0

                campo_clave_tablas = 0

                buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)

                ' When the search is cancelled the key stays 0 and the box keeps its previous
                ' currency. The rate is not reloaded here; that happens in TextBox13_Validated
                ' when focus leaves.
                If Not campo_clave_tablas = 0 Then
                    ' Tag holds the currency key that MonedaCotizacion reads; the box text shows
                    ' the currency number.
                    Me.TextBox13.Tag = campo_clave_tablas
                    Me.TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                    Me.Label9.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                End If

            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            cmdMostrar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Up and Down move along the same chain that Enter follows, in both directions. Up from the
    ''' first box wraps to the rate box, and Down from the rate box wraps back here.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox15.Focus()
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
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones runs first because it also rewrites the date boxes through CDate, so
    ''' ArmarCondicion casts already normalized text. The two builders overwrite condiciones and
    ''' orden before the report reads them.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            infMovimientoDevolucionCompras()
        End If
    End Sub

    Private Sub ArmarCondicion()
        condiciones = ""

        If Not CheckBox3.Checked Then
            If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
                ' Single quotes in the input are doubled so they stay inside the literal. For
                ' example, Desde "001" and Hasta "005" give "AND S.NUMSUCURSAL >= '001' AND
                ' S.NUMSUCURSAL <= '005' ".
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If
            If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' "
            End If
            If Me.TextBox1.Text.Trim.Length = 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If

            If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & Me.TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If
            If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' "
            End If
            If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= '" & Me.TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If

            If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND PRO.NUMPROVEEDOR >= '" & Me.TextBox3.Text.Trim.Replace("'", "''") & "' AND PRO.NUMPROVEEDOR <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND PRO.NUMPROVEEDOR >= '" & Me.TextBox3.Text.Trim.Replace("'", "''") & "' "
            End If
            If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND PRO.NUMPROVEEDOR <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If

            If Me.TextBox15.Text.Trim.Length <> 0 And Me.TextBox16.Text.Trim.Length <> 0 Then
                ' BETWEEN includes both end dates. CAST reads the box text under the database's
                ' own date-format setting, which decides the day and month order.
                condiciones = condiciones & "AND DC.FECHADEVOLUCION BETWEEN CAST('" & Me.TextBox15.Text.Trim.Replace("'", "''") & "' AS DATETIME) AND CAST('" & Me.TextBox16.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
            End If
            If Me.TextBox15.Text.Trim.Length <> 0 And Me.TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND DC.FECHADEVOLUCION >= CAST('" & Me.TextBox15.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
            End If
            If Me.TextBox15.Text.Trim.Length = 0 And Me.TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND DC.FECHADEVOLUCION <= CAST('" & Me.TextBox16.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps each selected sort item to a column and joins the columns with commas, adding DESC
    ''' where the direction box is unchecked. Criteria 2 and 3 are used only when criterion 1 is
    ''' set.
    ''' </summary>
    Sub ArmarOrden()

        orden = ""
        Dim CRITERIO1 As String
        Dim CRITERIO2 As String
        Dim CRITERIO3 As String

        ' When nothing is selected no Case matches and the criterion stays Nothing; Trim(Nothing)
        ' returns "", which the length checks below treat as not chosen.
        Select Case ComboBox1.SelectedItem
            Case "NROCOMPROBANTE"
                CRITERIO1 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                CRITERIO1 = "TIPOCOMPROBANTE"
            Case "FECHADEVOLUCION"
                CRITERIO1 = "FECHADEVOLUCION"
            Case "PROVEEDOR"
                CRITERIO1 = "PROVEEDOR"
            Case "CANTIDAD"
                CRITERIO1 = "CANTIDAD"
            Case "COSTOUNITARIO"
                CRITERIO1 = "COSTOUNITARIO"
            Case "TOTALDEVOLUCION"
                CRITERIO1 = "TOTALDEVOLUCION"
        End Select

        Select Case ComboBox2.SelectedItem
            Case "NROCOMPROBANTE"
                CRITERIO2 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                CRITERIO2 = "TIPOCOMPROBANTE"
            Case "FECHADEVOLUCION"
                CRITERIO2 = "FECHADEVOLUCION"
            Case "PROVEEDOR"
                CRITERIO2 = "PROVEEDOR"
            Case "CANTIDAD"
                CRITERIO2 = "CANTIDAD"
            Case "COSTOUNITARIO"
                CRITERIO2 = "COSTOUNITARIO"
            Case "TOTALDEVOLUCION"
                CRITERIO2 = "TOTALDEVOLUCION"
        End Select

        Select Case ComboBox3.SelectedItem
            Case "NROCOMPROBANTE"
                CRITERIO3 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                CRITERIO3 = "TIPOCOMPROBANTE"
            Case "FECHADEVOLUCION"
                CRITERIO3 = "FECHADEVOLUCION"
            Case "PROVEEDOR"
                CRITERIO3 = "PROVEEDOR"
            Case "CANTIDAD"
                CRITERIO3 = "CANTIDAD"
            Case "COSTOUNITARIO"
                CRITERIO3 = "COSTOUNITARIO"
            Case "TOTALDEVOLUCION"
                CRITERIO3 = "TOTALDEVOLUCION"
        End Select

        ' Example: PROVEEDOR ascending, then CANTIDAD with CheckBox5 unchecked, gives " PROVEEDOR"
        ' and then ", CANTIDAD  DESC" (two spaces before DESC).
        If Trim(CRITERIO1).Length <> 0 Then
            If Trim(CRITERIO1).Length <> 0 Then
                orden = orden & " " & CRITERIO1 & ""
                If Not CheckBox4.Checked Then
                    orden &= " DESC"
                End If
            End If

            If Trim(CRITERIO2).Length <> 0 Then
                orden = orden & ", " & CRITERIO2 & " "
                If Not CheckBox5.Checked Then
                    orden &= " DESC"
                End If
            End If

            If Trim(CRITERIO3).Length <> 0 Then
                orden = orden & ", " & CRITERIO3 & " "
                If Not CheckBox6.Checked Then
                    orden &= " DESC"
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Checks the ranges in screen order and stops at the first problem: it shows a popup, focuses
    ''' the box to fix, and returns False. It returns True only when a currency and a rate are both
    ''' present.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            ' The texts are compared as strings, not numbers; for example, "10" > "9" is False
            ' because "1" sorts before "9".
            If Me.TextBox1.Text > Me.TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If

        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            If Me.TextBox7.Text > Me.TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox8.Focus()
                Return False
            End If
        End If

        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            If Me.TextBox3.Text > Me.TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox4.Focus()
                Return False
            End If
        End If

        If Me.TextBox15.Text.Trim.Length <> 0 Or Me.TextBox16.Text.Trim.Length <> 0 Then
            If Me.TextBox15.Text.Trim <> "" Then
                Try
                    ' CDate checks the text and writes it back in the current culture's short
                    ' form; text it cannot parse throws and is reported as a badly written date.
                    Me.TextBox15.Text = CDate(Me.TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    Me.TextBox15.Focus()
                    Return False
                Finally

                End Try
            End If
            If Me.TextBox16.Text.Trim <> "" Then
                Try
                    Me.TextBox16.Text = CDate(Me.TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    Me.TextBox16.Focus()
                    Return False
                End Try
            End If
            If Me.TextBox15.Text.Trim.Length <> 0 And Me.TextBox16.Text.Trim.Length <> 0 Then
                ' A Hasta date earlier than Desde is refused; equal dates pass.
                If CDate(Me.TextBox16.Text) < CDate(Me.TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    Me.TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        ' Every path in this final block returns, so once ranges and dates have passed, the result
        ' depends only on the currency and rate boxes.
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            Me.TextBox13.Focus()
            Return False
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' When focus leaves the box, passes it with Label18 to descripcion_rango and the branch pair
    ''' to validacion_rango_informe, showing each returned text through Mensaje.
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
    ''' The column argument carries "PRODUCTOACTIVO = 1 AND" ahead of CODIGOBARRA, the same
    ''' active-product rule as buscar_producto.
    ''' </summary>
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label2, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label6, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    ''' <summary>
    ''' Validated runs after focus has left, so it can only warn and move focus back; it cannot
    ''' cancel the move. The text is rewritten through CDate as in Validaciones.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If Me.TextBox15.Text.Trim.Length <> 0 Then
            Try
                Me.TextBox15.Text = CDate(Me.TextBox15.Text)
                If Me.TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(Me.TextBox16.Text) < CDate(Me.TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        Me.TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                Me.TextBox15.Focus()
            Finally

            End Try
        End If
    End Sub

    ''' <summary>
    ''' An emptied Hasta box is refilled with today's date, so once this box is left its date is
    ''' never empty.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If Me.TextBox16.Text.Trim.Length <> 0 Then
            Try
                Me.TextBox16.Text = CDate(Me.TextBox16.Text)
                If Me.TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(Me.TextBox15.Text) > CDate(Me.TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        Me.TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                Me.TextBox16.Focus()
            End Try
        Else
            Me.TextBox16.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed currency code through the helper. A non-empty code reloads the decimal
    ''' counts and the rate; an empty box falls back to the default currency.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox13, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox13.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub

    ''' <summary>
    ''' Criterion 2 requires criterion 1; when ComboBox1 is empty the list is cleared and refilled
    ''' to drop the choice. Picking criterion 1's column again unselects it. Setting -1 raises this
    ''' handler again, but with ComboBox2 now empty the texts differ and no further change follows.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            cargarcombobox2()
            ComboBox1.Focus()
            Exit Sub
        End If

        If ComboBox2.Text = ComboBox1.Text Then
            ComboBox2.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Criterion 3 requires criterion 2, and it cannot repeat the column of criterion 1 or
    ''' criterion 2.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox2.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar por el Criterio 1, 2,...")
            ComboBox3.Items.Clear()
            cargarcombobox3()
            ComboBox2.Focus()
            Exit Sub
        End If

        If ComboBox3.Text = ComboBox1.Text Or ComboBox3.Text = ComboBox2.Text Then
            ComboBox3.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Clears only criterion 1. ArmarOrden then also ignores criteria 2 and 3, because it reads
    ''' them only when criterion 1 is set.
    ''' </summary>
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Criterion 2 can be cleared only when criterion 3 is empty, which keeps the criteria filled
    ''' in order.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length = 0 Then
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3")
            If ComboBox3.Enabled Then ComboBox3.Focus()
        End If
    End Sub

    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub

    ''' <summary>
    ''' Loads the currency that Predeterminado returns, passing PRIORIDAD as its last argument. It
    ''' then sets the decimal counts and fetches that currency's rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox13.DataBindings.Clear()
            Me.Label9.DataBindings.Clear()
            ' Adding a binding copies the current row's values into Label9's text and TextBox13's
            ' Text and Tag; clearing the bindings right after keeps those values as plain text.
            Me.Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.DESMONEDA"))
            Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))

            Me.TextBox13.DataBindings.Clear()
            Me.Label9.DataBindings.Clear()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' If anything failed or no default row came back, the box stays empty; the message in
            ' Finally covers both cases.
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the Cotizacion1Venta rate for the currency key in TextBox13.Tag on the Hasta date in
    ''' TextBox16, using the same add-then-clear binding as MonedaPredeterminada.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, Me.TextBox13.Tag, Me.TextBox16.Text)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            ' Any failure leaves the rate empty, and the Finally message then asks for one, naming
            ' the Hasta date that was used.
            Me.TxtMoneda1.Text = ""
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two decimal counts. The rate box gets 0 or CANDECIMALESIMPORTE from the company flag
    ''' DecimalPrincipal, and candecimales comes from the DECIMALES value of the currency whose
    ''' number is in TextBox13.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' For example, a DECIMALES of "0" gives 0, and any other result, "2" included, gives
        ' CANDECIMALESIMPORTE.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo) = "0" Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
    ''' <summary>
    ''' Shows the lines of the purchase returns of the ranges (condiciones) in the order that ArmarOrden built.
    ''' </summary>
    Private Sub infMovimientoDevolucionCompras()
        ' A new viewer and report are created on each click, and Show does not block, so several
        ' report windows can be open at once while this form stays usable.
        Ver = New VerInformes
        reporte = New Reportes.infMovimientoDevolucionCompras
        reporte.SetDataSource(informe.infMovimientoDevolucionCompras(TextBox15.Text, TextBox16.Text, condiciones, orden))
        ' The group tree panel of the Crystal Reports viewer is hidden, leaving only the report
        ' page.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
