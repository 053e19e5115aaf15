' Windows Forms dialog that collects the filters for the extraordinary-movements report: from/to
' ranges for branch (sucursal), product code, product, voucher type (tipo comprobante) and date,
' plus a report currency with its exchange rate (cotizacion) and up to three sort criteria. On
' load it styles the controls, resets every filter to its default, and restores window state and
' gradient colours from ElriVo.xml, which the Closing handler writes back. Typing '*' in a lookup
' field opens a BuscarCodigo dialog, and the chosen key comes back through the shared field
' campo_clave_tablas. Enter and the arrow keys move focus around a fixed ring of fields. Mostrar
' runs Validaciones, builds the sort clause and then calls MovimientosExtraordinarios; all user
' messages go through Mensaje, where "0" means there is nothing to show.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Namespace stock
Partial Public Class RangoMovimientosExtraordinarios
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    ''' <summary>
    ''' Sort clause text that ArmarOrden rebuilds from scratch on each call. It stays empty when
    ''' criterion 1 yields no column.
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Key returned by the most recent lookup dialog. Every lookup handler on the form shares this
    ''' single field, so each lookup overwrites the previous key. Limpiar resets it to "0" through
    ''' implicit string conversion.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured by ColorChanged. MovimientoCompras_Closing saves them under the
    ''' MovimientosExtraordinariosColor1 and Color2 keys, and Configuraciones reads them back.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' DecimalMoneda sets this to either 0 or CANDECIMALESIMPORTE, depending on the DECIMALES
    ''' column of the selected currency.
    ''' </summary>
    Dim canDecimales As Integer

    ''' <summary>
    ''' Refresh repaints the form so OnPaintBackground draws the gradient with the new colours. The
    ''' colour names are stored at the same time so they can be persisted on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. A zero-size client area, such as a minimized form, makes
    ''' the LinearGradientBrush constructor throw. The empty Catch then leaves the background
    ''' unpainted, and Finally still disposes any brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Brush
        Try

            g = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(g, Me.ClientRectangle)

        Catch
        Finally
            If Not (g Is Nothing) Then g.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is stretched across ClientRectangle, so a resize must repaint the whole form.
    ''' Otherwise the regions that were already painted would keep the gradient drawn for the
    ''' previous size.
    ''' </summary>
    Private Sub MovimientoCompras_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the per-user settings from ElriVo.xml, located next to the executing assembly. A
    ''' MovimientosExtraordinarios value of "1" maximizes the window, and any other value restores
    ''' it to normal. The two colour keys are turned into colours by AColor and assigned to the
    ''' gradient pickers.
    ''' </summary>
    Sub Configuraciones()

        Dim ruta As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim oldconfigFile As String = ruta.Location
        Dim strRutabase As String = oldconfigFile
        Dim directorio As String = System.IO.Path.GetDirectoryName(oldconfigFile)
        Dim fi As New System.IO.FileInfo(directorio & "\ElriVo.xml")
        Dim doc As New XmlDocument
        ' Load throws if ElriVo.xml is missing beside the assembly, and nothing in this method
        ' catches it.
        doc.Load(fi.FullName)

        Dim nodo As XmlNode
        ' Item("configuration") and Item("Usuario") return Nothing when the element is absent, and
        ' the loop then throws. Child nodes that are not named "add", such as comments, are
        ' skipped. An add node without a key attribute makes GetNamedItem return Nothing, so
        ' reading its Value throws.
        For Each nodo In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientosExtraordinarios" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientosExtraordinariosColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientosExtraordinariosColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in the opposite direction: it rewrites the value attribute of each
    ''' matching add node from the current window state and from Color1 and Color2. Only existing
    ''' add nodes are updated, and a missing key is never created. A missing ElriVo.xml makes Load
    ''' throw out of this handler.
    ''' </summary>
    Private Sub MovimientoCompras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ruta As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim oldconfigFile As String = ruta.Location
        Dim strRutabase As String = oldconfigFile
        Dim directorio As String = System.IO.Path.GetDirectoryName(oldconfigFile)
        Dim fi As New System.IO.FileInfo(directorio & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)

        Dim nodo As XmlNode
        For Each nodo In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientosExtraordinarios" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientosExtraordinariosColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientosExtraordinariosColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Save overwrites ElriVo.xml in place, so every other setting in the file is written back
        ' exactly as it was loaded.
        doc.Save(fi.FullName)

    End Sub

    ''' <summary>
    ''' Styles the controls of elControl and hooks Esc-to-close on them. Input controls get size X
    ''' and colour CONCOLOR1, labels and group boxes get x1 and CONCOLOR2, check boxes get X and
    ''' CONCOLOR4, and buttons get x2 and CONCOLOR3.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim X As Single
        Dim x1 As Single
        Dim x2 As Single
        Dim x3 As Single
        ' Each size is the configured TAMANO value plus a quarter point. For example, a TAMANO1 of
        ' 8 gives 8.25-point text for inputs and check boxes.
        X = CDbl(TAMANO1) + 0.25
        x1 = CDbl(TAMANO2) + 0.25
        x2 = CDbl(TAMANO3) + 0.25
        x3 = CDbl(TAMANO4) + 0.25
        Dim ctrls As Control
        ' Only the direct children of elControl are visited. Controls nested inside a GroupBox or
        ' panel receive neither the font nor the Esc handler.
        For Each ctrls In elControl.Controls
            AddHandler ctrls.KeyPress, AddressOf Salir
            ' The match uses the exact runtime type name, so a subclass whose name differs from
            ' these strings is left unstyled.
            If ctrls.GetType.Name = "TextBox" Or ctrls.GetType.Name = "RadioButton" Or ctrls.GetType.Name = "TxtConta" Or ctrls.GetType.Name = "ComboBox" Then
                ctrls.Font = New Font("Microsoft Sans Serif", X, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrls.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            If ctrls.GetType.Name = "Label" Or ctrls.GetType.Name = "GroupBox" Then
                ctrls.Font = New Font("Microsoft Sans Serif", x1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrls.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If ctrls.GetType.Name = "CheckBox" Then
                ctrls.Font = New Font("Microsoft Sans Serif", X, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrls.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If ctrls.GetType.Name = "Button" Then
                ctrls.Font = New Font("Microsoft Sans Serif", x2, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrls.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closes the form when Esc (character code 27) is pressed in any control that AsignarEventos
    ''' hooked.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 27 Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Shows mensaje_desplegar in the WinPopup1 popup, titled ElriVo, which appears automatically
    ''' and hides itself. The helper functions used by the Validated handlers return "0" when there
    ''' is nothing to report, so their results can be passed straight in and "0" shows nothing.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then
            Exit Sub
        Else
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Resets every filter to its starting state. It blanks the codes and descriptions, sets all
    ''' three sort directions to ascending, reloads the sort lists with nothing selected, sets both
    ''' dates to today and reloads the default currency.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = ""
        TextBox4.Text = "" : TextBox7.Text = ""
        TextBox8.Text = "" : TextBox9.Text = "" : TextBox10.Text = "" : TextBox15.Text = "" : TextBox16.Text = ""
        Label2.Text = "" : Label6.Text = "" : Label18.Text = ""
        Label21.Text = "" : Label22.Text = "" : Label30.Text = ""
        Label33.Text = "" : Label34.Text = ""
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        ' Clearing and reloading the lists drops any current selection before SelectedIndex is set
        ' to -1.
        ComboBox3.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox1.Items.Clear()
        cargarcombobox1()
        ComboBox1.SelectedIndex = -1
        cargarcombobox2()
        ComboBox2.SelectedIndex = -1
        cargarcombobox3()
        ComboBox3.SelectedIndex = -1

        campo_clave_tablas = 0
        ' TextBox16 must already hold a date before MonedaPredeterminada runs, because
        ' MonedaCotizacion looks up the exchange rate for the TextBox16 date.
        TextBox15.Text = Now.ToShortDateString
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips. The three per-criterion clear buttons are captioned
    ''' with a single double-quote character.
    ''' </summary>
    Sub texto()

        Label1.Text = "Desde Sucursal"
        Label10.Text = "Hasta Sucursal"
        Label4.Text = "Desde Codigo"
        Label12.Text = "Hasta Codigo"
        Label5.Text = "Desde Descripcion"
        Label13.Text = "Hasta Descripcion"
        Label3.Text = "Desde Tipo Comp."
        Label17.Text = "Hasta Tipo Comp."
        Label8.Text = "Desde Fecha Compra"
        Label19.Text = "Hasta Fecha Compra"

        Label11.Text = "Moneda Informe"
        Label7.Text = "Cotizacion"
        Label14.Text = "Orden 1"
        Label15.Text = "Orden 2"
        Label16.Text = "Orden 3"
        CheckBox3.Text = "TODOS"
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
    ''' All three sort lists receive the same seven column names. ArmarOrden maps the selected text
    ''' back to a column.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("NROCOMPROBANTE")
        ComboBox1.Items.Add("TIPOCOMPROBANTE")
        ComboBox1.Items.Add("FECHACOMPRA")
        ComboBox1.Items.Add("PROVEEDOR")
        ComboBox1.Items.Add("CANTIDAD")
        ComboBox1.Items.Add("COSTOUNITARIO")
        ComboBox1.Items.Add("TOTALCOMPRA")
    End Sub
    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("NROCOMPROBANTE")
        ComboBox2.Items.Add("TIPOCOMPROBANTE")
        ComboBox2.Items.Add("FECHACOMPRA")
        ComboBox2.Items.Add("PROVEEDOR")
        ComboBox2.Items.Add("CANTIDAD")
        ComboBox2.Items.Add("COSTOUNITARIO")
        ComboBox2.Items.Add("TOTALCOMPRA")
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("NROCOMPROBANTE")
        ComboBox3.Items.Add("TIPOCOMPROBANTE")
        ComboBox3.Items.Add("FECHACOMPRA")
        ComboBox3.Items.Add("PROVEEDOR")
        ComboBox3.Items.Add("CANTIDAD")
        ComboBox3.Items.Add("COSTOUNITARIO")
        ComboBox3.Items.Add("TOTALCOMPRA")
    End Sub

    Private Sub RangoMovimientosExtraordinarios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' AsignarEventos styles the controls and hooks Esc, and Limpiar loads defaults. Then texto
        ' sets captions, and Configuraciones restores window state and colours from ElriVo.xml
        ' last.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Stores the table and column names in the search globals CodigoBus, NumCodigoBus,
    ''' DescripcionBus and NombretablaBus, then shows BuscarCodigo modally with the table name as
    ''' its title. Only an OK result copies CodBuscar into campo_clave_tablas. This method does not
    ''' reset that field first, so a cancelled dialog leaves the previous key in place.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim BuscarTabla As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        BuscarTabla.Text = nombre_tabla
        BuscarTabla.ShowDialog()
        If BuscarTabla.DialogResult = DialogResult.OK Then
            Dim resultado1 As parametros = BuscarTabla.ResultadoBusqueda
            campo_clave_tablas = resultado1.CodBuscar
        End If
        BuscarTabla.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox2. The '*' key opens the branch lookup, binds TextBox1 to the
    ''' NUMCODIGO column of the chosen branch's row, and shows the branch description in Label18.
    ''' e.Handled keeps the '*' out of the text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            TextBox2.Focus()
        End If
        If teclapresionada = 42 Then
            Dim DsBuscar As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox1.DataBindings.Clear()
            DsBuscar.Dispose()
            DsBuscar.Clear()
            DsBuscar = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' Binding to "Table.NUMCODIGO" shows that column of the first row of the dataset
            ' returned by DsRecorrerTabla for the looked-up key.
            TextBox1.DataBindings.Add(New Binding("Text", DsBuscar, "Table.NUMCODIGO"))

            ' Descripcion_Tabla yields "0" when it has no description, and that value is shown as
            ' an empty label.
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        ' Asc of the null character gives 0, and setting Handled discards that keystroke.
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as TextBox1 for the "to" branch. Enter moves to TextBox7, and the description goes
    ''' into Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            TextBox7.Focus()
        End If
        If teclapresionada = 42 Then
            Dim DsBuscar As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()
            DsBuscar.Dispose()
            DsBuscar.Clear()
            DsBuscar = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", DsBuscar, "Table.NUMCODIGO"))

            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher-type lookup for the "from" end. It reads NUMTIPOCOMPRO for the chosen key and puts
    ''' DESCOMPROBANTE into Label2, and Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            TextBox4.Focus()
        End If
        If teclapresionada = 42 Then
            Dim DsBuscar As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 2)
            TextBox3.DataBindings.Clear()
            DsBuscar.Dispose()
            DsBuscar.Clear()
            DsBuscar = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", DsBuscar, "Table.NUMCODIGO"))

            Label2.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label2.Text = "0" Then
                Label2.Text = ""
            End If
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher-type lookup for the "to" end, with its description in Label6. Enter moves on to the
    ''' from-date field TextBox15.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            TextBox15.Focus()
        End If
        If teclapresionada = 42 Then
            Dim DsBuscar As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 2)
            TextBox4.DataBindings.Clear()
            DsBuscar.Dispose()
            DsBuscar.Clear()
            DsBuscar = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", DsBuscar, "Table.NUMCODIGO"))

            Label6.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product lookup via buscar_producto, which resets campo_clave_tablas to 0 before showing the
    ''' dialog. The box shows the product's CODIGOBARRA and Label21 shows DESPRODUCTO.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            TextBox8.Focus()
        End If
        If teclapresionada = 42 Then
            Dim DsBuscar As New DataSet
            buscar_producto()
            TextBox7.DataBindings.Clear()
            DsBuscar.Dispose()
            DsBuscar.Clear()
            DsBuscar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", DsBuscar, "Table.NUMCODIGO"))

            Label21.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same product lookup as TextBox7, filling TextBox8 and Label33. Enter moves to TextBox9.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            TextBox9.Focus()
        End If
        If teclapresionada = 42 Then
            Dim DsBuscar As New DataSet
            buscar_producto()
            TextBox8.DataBindings.Clear()
            DsBuscar.Dispose()
            DsBuscar.Clear()
            DsBuscar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", DsBuscar, "Table.NUMCODIGO"))

            Label33.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same product lookup, filling TextBox9 and Label22. Validaciones compares Label22 with
    ''' Label34 for this pair of fields.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            TextBox10.Focus()
        End If
        If teclapresionada = 42 Then
            Dim DsBuscar As New DataSet
            buscar_producto()
            TextBox9.DataBindings.Clear()
            DsBuscar.Dispose()
            DsBuscar.Clear()
            DsBuscar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", DsBuscar, "Table.NUMCODIGO"))

            Label22.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label22.Text = "0" Then
                Label22.Text = ""
            End If
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same product lookup, filling TextBox10 and Label34. Enter wraps back to the voucher-type
    ''' field TextBox3.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            TextBox3.Focus()
        End If
        If teclapresionada = 42 Then
            Dim DsBuscar As New DataSet
            buscar_producto()
            TextBox10.DataBindings.Clear()
            DsBuscar.Dispose()
            DsBuscar.Clear()
            DsBuscar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", DsBuscar, "Table.NUMCODIGO"))

            Label34.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label34.Text = "0" Then
                Label34.Text = ""
            End If
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Restricts the from-date to date-like input, inserts separators automatically, and fills in
    ''' today's date on '*'. Enter moves to the to-date field.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        ' The allowed characters are '/', the digits 0 to 9, backspace, Enter, space and '*'. Any
        ' other key becomes 0 and is discarded below.
        Dim strfecha As Object = "/" + Chr(48) + Chr(49) + Chr(50) + Chr(51) + Chr(52) + Chr(53) + Chr(54) + Chr(55) + Chr(56) + Chr(57) + Chr(8) + Chr(13) + Chr(32) + Chr(42)
        If InStr(strfecha, Chr(teclapresionada)) = 0 Then
            teclapresionada = 0
        End If
        ' The slash is appended before the typed digit is inserted. For example, with "31" already
        ' in the box, typing "1" gives "31/1", and typing another digit at length 5 adds the
        ' second slash.
        If teclapresionada >= 48 And teclapresionada <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
            TextBox15.AppendText("/")
        End If
        If teclapresionada = 13 Then
            TextBox16.Focus()
        End If
        ' '*' replaces the whole text with today's short date. Handled keeps the star out of the
        ' box.
        If teclapresionada = 42 Then
            TextBox15.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        Dim strfecha As Object = "/" + Chr(48) + Chr(49) + Chr(50) + Chr(51) + Chr(52) + Chr(53) + Chr(54) + Chr(55) + Chr(56) + Chr(57) + Chr(8) + Chr(13) + Chr(32) + Chr(42)
        If InStr(strfecha, Chr(teclapresionada)) = 0 Then
            teclapresionada = 0
        End If
        If teclapresionada >= 48 And teclapresionada <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
            TextBox16.AppendText("/")
        End If
        If teclapresionada = 13 Then
            TextBox13.Focus()
        End If
        If teclapresionada = 42 Then
            TextBox16.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only characters found in StringCadena are accepted. '*' opens the currency lookup and is
    ''' then swallowed, because the code is set to 0. Enter moves to the exchange-rate box.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(teclapresionada)) = 0 Then
            teclapresionada = 0
        End If
        If teclapresionada = 13 Then
            TxtMoneda1.Focus()
        End If
        If teclapresionada = 42 Then
            ' Resetting the key before the dialog makes a cancelled lookup leave
            ' campo_clave_tablas at 0, so the check below skips the update.
            teclapresionada = 0
            campo_clave_tablas = 0
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
            ' On a successful pick, Tag keeps the currency code (CODMONEDA) for MonedaCotizacion,
            ' Text shows NUMMONEDA, and Label9 shows the currency description.
            If campo_clave_tablas <> 0 Then
                TextBox13.Tag = campo_clave_tablas
                TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                Label9.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
            End If
        End If
        If teclapresionada = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the exchange-rate box moves focus to the Mostrar button, the last stop in the Enter
    ''' chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim teclapresionada As Short = Asc(e.KeyChar)
        If teclapresionada = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk the same ring as Enter: branch, product code, product, voucher type, dates,
    ''' currency and exchange rate. Up from TextBox1 wraps to TxtMoneda1.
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
                TextBox10.Focus()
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
                TextBox9.Focus()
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

    ''' <summary>
    ''' Down from the exchange rate wraps back to TextBox1, closing the ring.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Nothing is built unless Validaciones passes. ArmarCondicion and ArmarOrden fill the
    ''' condiciones and orden fields before MovimientosExtraordinarios is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            MovimientosExtraordinarios()
        End If
    End Sub
    Private Sub ArmarCondicion()


    End Sub
    ''' <summary>
    ''' Turns the three sort selections into a comma-separated column list. An unchecked Asc box
    ''' appends DESC to that level. Levels 2 and 3 are considered only when level 1 produced a
    ''' column.
    ''' </summary>
    Sub ArmarOrden()

        orden = ""
        Dim orden1, orden2, orden3 As String
        ' Only selections that match one of the five Case labels set a column. Any other selection
        ' leaves the variable Nothing, and Trim turns Nothing into an empty string, so that level
        ' is skipped.
        Select Case ComboBox1.SelectedItem
            Case "NROCOMPROBANTE"
                orden1 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                orden1 = "TIPOCOMPROBANTE"
            Case "DETALLE"
                orden1 = "DETALLE"
            Case "CANTIDAD"
                orden1 = "CANTIDAD"
            Case "TOTALMOVIMIENTO"
                orden1 = "TOTALMOVIMIENTO"
        End Select
        Select Case ComboBox2.SelectedItem
            Case "NROCOMPROBANTE"
                orden2 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                orden2 = "TIPOCOMPROBANTE"
            Case "DETALLE"
                orden2 = "DETALLE"
            Case "CANTIDAD"
                orden2 = "CANTIDAD"
            Case "TOTALMOVIMIENTO"
                orden2 = "TOTALMOVIMIENTO"
        End Select
        Select Case ComboBox3.SelectedItem
            Case "NROCOMPROBANTE"
                orden3 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                orden3 = "TIPOCOMPROBANTE"
            Case "DETALLE"
                orden3 = "DETALLE"
            Case "CANTIDAD"
                orden3 = "CANTIDAD"
            Case "TOTALMOVIMIENTO"
                orden3 = "TOTALMOVIMIENTO"
        End Select
        ' Example: criterion 1 is NROCOMPROBANTE with Asc checked, and criterion 2 is CANTIDAD
        ' with Asc unchecked. The result is " NROCOMPROBANTE, CANTIDAD  DESC"; the double space
        ' comes from the trailing space added at each later level.
        If Trim(orden1).Length <> 0 Then
            If Trim(orden1).Length <> 0 Then
                orden = orden & " " & orden1 & ""
                If Not CheckBox4.Checked Then
                    orden = orden & " DESC"
                End If
            End If
            If Trim(orden2).Length <> 0 Then
                orden = orden & ", " & orden2 & " "
                If Not CheckBox5.Checked Then
                    orden = orden & " DESC"
                End If
            End If
            If Trim(orden3).Length <> 0 Then
                orden = orden & ", " & orden3 & " "
                If Not CheckBox6.Checked Then
                    orden = orden & " DESC"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the filters in order and stops at the first failure, showing a message and focusing
    ''' the offending field. The checks cover range order for each pair, date parsing and date
    ''' order, and a required currency and exchange rate. Returns True only when every check passes.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' validacion_rango_informe returns "0" when the branch range is acceptable. Any other
            ' result is treated as "to" being lower than "from".
            If sentFuncion.validacion_rango_informe(TextBox1, TextBox2) <> "0" Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            ' These range checks compare the texts as strings, not as numbers.
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        ' The product pair is checked on the descriptions shown in Label22 and Label34, not on the
        ' codes typed into TextBox9 and TextBox10.
        If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length <> 0 Then
            If Label22.Text > Label34.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Label34.Focus()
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
        ' Each non-empty date is parsed with CDate and written back in its normalised form. An
        ' unparseable date fails validation, and a "to" date earlier than the "from" date is
        ' rejected.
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
        ' The currency is checked before the exchange rate, so an empty currency reports only that
        ' problem.
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Return False
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Each Validated handler fills its description label through descripcion_rango and rechecks
    ''' the range with its partner field. Both results go to Mensaje, which ignores "0". Unlike
    ''' Validaciones, these handlers never stop focus from leaving the field.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))

        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))

        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The field argument carries an extra condition ahead of CODIGOBARRA, so only active
        ' products resolve to a description.
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))

        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))

        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label22, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))

        ' For TextBox9 and TextBox10, the range is rechecked on their description labels rather
        ' than on the text boxes.
        Mensaje(sentFuncion.validacion_rango_informe(Label22, Label34))

    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label34, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))

        Mensaje(sentFuncion.validacion_rango_informe(Label22, Label34))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label2, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label6, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    ''' <summary>
    ''' Normalises the from-date through CDate and warns if it falls after the to-date. A parse
    ''' failure shows "mal escrita" and returns focus to the field.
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
    ''' Normalises the to-date and warns if it precedes the from-date.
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
            ' An empty to-date is refilled with today's date, which keeps a date available for
            ' MonedaCotizacion.
            TextBox16.Text = Now.ToShortDateString
        End If

    End Sub
    ''' <summary>
    ''' Validates the typed currency number against MONEDA. A filled box then reloads the decimal
    ''' settings and the exchange rate. An empty box falls back to the default currency.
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
    ''' Criterion 2 requires criterion 1. Without it, the list is reloaded with nothing selected. A
    ''' choice equal to criterion 1 is cleared, so no column appears twice.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length = 0 Then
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
    ''' Criterion 3 requires criterion 2, and a choice equal to either earlier criterion is cleared.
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
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()

    End Sub
    ''' <summary>
    ''' Criterion 2 can be cleared only after criterion 3 is empty, which keeps the chosen criteria
    ''' contiguous from 1.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length = 0 Then
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3")
            If ComboBox3.Enabled Then
                ComboBox3.Focus()
            End If
        End If

    End Sub
    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()

    End Sub
    ''' <summary>
    ''' Binds the currency with the highest PRIORIDAD, as returned by Predeterminado, into the
    ''' currency box and Label9. It then reloads the decimals and the exchange rate for that
    ''' currency.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim DsMoneda As New DataSet
            DsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", DsMoneda, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", DsMoneda, "Table.NUMMONEDA"))
            ' Tag holds CODMONEDA while Text shows NUMMONEDA. MonedaCotizacion reads the code from
            ' Tag.
            TextBox13.DataBindings.Add(New Binding("Tag", DsMoneda, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' Any exception above is swallowed. Finally then reports a missing default whenever
            ' the currency box is still empty.
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the selling rate (Cotizacion1Venta) for the currency code in TextBox13.Tag on the
    ''' TextBox16 date into TxtMoneda1. It tells the user when no rate exists for that date.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim DsCotizacion As New DataSet
            DsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies the first row's rate into Text. Clearing it straight away
            ' leaves that value as plain text, so later edits are not tied to the dataset.
            TxtMoneda1.DataBindings.Add(New Binding("Text", DsCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            ' Unlike MonedaPredeterminada, a failure here is shown to the user as the full
            ' exception text.
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox16.Text + " , por favor ingrese una")
            End If

        End Try
    End Sub
    ''' <summary>
    ''' The box's decimal places come from DecimalPrincipal for the company. canDecimales comes from
    ''' the DECIMALES column of the currency whose NUMMONEDA is in TextBox13. A "0" result gives 0,
    ''' and anything else gives CANDECIMALESIMPORTE, not the stored number.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo) = "0" Then
            canDecimales = 0

        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Product lookup shown in BuscarCodigo. It resets campo_clave_tablas to 0, sets the search
    ''' globals to a joined product query, and on OK keeps the chosen product code (CODPRODUCTO).
    ''' </summary>
    Sub buscar_producto()
        Dim BuscarTabla As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        ' The shown description is "product - category - colour - size". ISNULL turns a missing
        ' category, colour or size into an empty segment rather than a null result.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        ' The inner join with RUBRO drops products without a matching category. The colour and
        ' size joins are outer joins matched on the company as well as the number.
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' The filter limits the lookup to active products, and it ends with the company comparison
        ' for the dialog to complete.
        BuscarTabla.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        BuscarTabla.Text = "PRODUCTOS"
        BuscarTabla.ShowDialog()
        If BuscarTabla.DialogResult = DialogResult.OK Then
            Dim resultado1 As parametros = BuscarTabla.ResultadoBusqueda
            campo_clave_tablas = resultado1.CodBuscar
        End If
        BuscarTabla.Dispose()
    End Sub

    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged

    End Sub
End Class
End Namespace
