' A filter form for a report produced through informe.InfMovimientosReferencia. Pairs of from/to
' boxes collect ranges for SUCURSAL, product code, FAMILIA, LINEA and RUBRO, plus two movement
' dates. Typing * in a code box opens a BuscarCodigo lookup; the picked key lands in
' campo_clave_tablas and becomes the code in the box and the description in the label beside it.
' The Mostrar button runs Validaciones, then ArmarCondicion turns the boxes into an SQL AND
' string, and FichaArticulo passes that string with the dates to the report. On load the form
' styles its controls, clears them, sets captions and reads its window state and gradient colours
' from ElriVo.xml, and it writes these back to the same file when closing.
Imports System.Data.SqlClient
Imports BD.Datos
Imports System.Xml
Imports System.IO
Imports vb = Microsoft.VisualBasic
Namespace stock
Partial Public Class MovimientosReferencia
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Rebuilt from an empty string by ArmarCondicion on every Mostrar click and passed unchanged
    ''' to the report, so it matches the boxes as they were at that click.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Holds the key picked in the last lookup dialog. It is declared as String, so the 0 assigned
    ''' by Limpiar, buscar_tabla and buscar_producto is stored as the text "0", and that is what the
    ''' lookup calls receive after a cancelled search.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Both colour pickers share this handler, so changing either one repaints the form and
    ''' re-captures both colour names.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color1 and Color2 are set here and at the end of Configuraciones, and Linea_Closing saves them as they stand.
        Color1 = TopLeftColor.Color.Name.ToString
        ' Color.Name gives a known colour name such as Red, or an eight-digit hex ARGB text for
        ' other colours, and that text is what Linea_Closing saves.
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush
        ' The empty Catch lets painting go on without a background when the brush cannot be built,
        ' for example when a minimized window has a client rectangle of zero width or height,
        ' which LinearGradientBrush rejects.
        Try
            brush = New Drawing2D.LinearGradientBrush( _
                    Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' Checked for Nothing because the constructor may fail before brush is assigned;
            ' otherwise the GDI brush is released after each paint.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched over the current client rectangle, so the whole form is repainted
    ''' after a resize; otherwise parts painted for the old size could stay on screen.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. No handler here, so a missing
    ''' file, or a missing configuration/Usuario element, raises during form load.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Conf As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim MiDireccion As String = Conf.Location
        Dim xpath As String = MiDireccion
        ' The folder of the running assembly is used, so the settings file is looked for beside
        ' the executable and not in the working directory.
        xpath = Path.GetDirectoryName(MiDireccion)
        Dim archivoXML As FileInfo
        archivoXML = New FileInfo(xpath + "\ElriVo.xml")

        Dim doc As XmlDocument
        doc = New XmlDocument()
        doc.Load(archivoXML.FullName)
        Dim nodo As XmlNode
        ' Walks each child of configuration/Usuario, skips nodes that are not add, and matches
        ' each add node on its key attribute. An add node lacking a key or value attribute makes
        ' GetNamedItem return Nothing, and the .Value access then raises.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    ' Only the exact text "1" maximizes; any other value, including an empty one,
                    ' gives a normal window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    ' The text stored for this key is the Color.Name text that Linea_Closing
                    ' wrote; Funcion.AColor turns it back into a Color.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        ' Taken after the loop so Color1 and Color2 hold the loaded colours even if no
        ' ColorChanged event fired while they were set.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Writes the window state and gradient colours back into ElriVo.xml when the form closes,
    ''' using the same keys that Configuraciones reads.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Conf As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim MiDireccion As String = Conf.Location
        Dim xpath As String = MiDireccion
        xpath = Path.GetDirectoryName(MiDireccion)
        Dim archivoXML As FileInfo
        archivoXML = New FileInfo(xpath + "\ElriVo.xml")

        Dim doc As XmlDocument
        doc = New XmlDocument()
        ' The file is loaded again here rather than kept from Configuraciones, so changes made to
        ' other keys since the form opened are kept when it is saved.
        doc.Load(archivoXML.FullName)

        Dim nodo As XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Only add nodes already in the file are updated; a key missing from the file is
                ' not created, so that setting is simply not saved.
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    ' Maximized writes "1" and every other state, minimized included, writes "0",
                    ' matching the test in Configuraciones.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save overwrites the file in place; if it fails, for example on a read-only file, the
        ' exception is raised while the form is closing.
        doc.Save(archivoXML.FullName)
    End Sub
    ''' <summary>
    ''' Styles the controls and hooks Esc handling for the direct children of elControl only. It
    ''' does not recurse, so controls inside a GroupBox or panel keep their designer font and colour
    ''' and get no Esc handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)


        Dim f As New Funcion.Funcion
        ' Each size is a Principal setting plus a quarter point. Below, text inputs and check
        ' boxes use tamañolabel, labels and group boxes use tamañotextbox, and buttons use
        ' tamañocombo.
        Dim tamañolabel As Single = Principal.TAMANO1 + 0.25
        Dim tamañotextbox As Single = Principal.TAMANO2 + 0.25
        Dim tamañocombo As Single = Principal.TAMANO3 + 0.25
        Dim tamañobutton As Single = Principal.TAMANO4 + 0.25

        Dim oControl As System.Windows.Forms.Control
        For Each oControl In elControl.Controls

            ' Added on every call, so calling AsignarEventos twice on the same container would
            ' make Salir run twice per key; the form calls it once, from Load.
            AddHandler oControl.KeyPress, AddressOf Salir

            ' Matching is on the exact runtime type name, so a subclass with another name gets no
            ' styling. ForeColor is built from the red, green and blue parts that Funcion takes
            ' from the Principal colour settings.
            If oControl.GetType.Name = "TextBox" Or oControl.GetType.Name = "RadioButton" Or oControl.GetType.Name = "TxtConta" Or oControl.GetType.Name = "ComboBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", tamañolabel, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(f.ColorRed(Principal.CONCOLOR1), f.ColorGreen(Principal.CONCOLOR1), f.ColorBlue(Principal.CONCOLOR1))
            End If

            If oControl.GetType.Name = "Label" Or oControl.GetType.Name = "GroupBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", tamañotextbox, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(f.ColorRed(Principal.CONCOLOR2), f.ColorGreen(Principal.CONCOLOR2), f.ColorBlue(Principal.CONCOLOR2))
            End If

            If oControl.GetType.Name = "CheckBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", tamañolabel, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(f.ColorRed(Principal.CONCOLOR4), f.ColorGreen(Principal.CONCOLOR4), f.ColorBlue(Principal.CONCOLOR4))
            End If

            If oControl.GetType.Name = "Button" Then
                oControl.Font = New Font("Microsoft Sans Serif", tamañocombo, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(f.ColorRed(Principal.CONCOLOR3), f.ColorGreen(Principal.CONCOLOR3), f.ColorBlue(Principal.CONCOLOR3))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Shared KeyPress handler attached by AsignarEventos. It runs alongside each box's own
    ''' KeyPress handler, so Esc closes the form from those boxes as well.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Si se presiona la tecla ESC se sale de la ventana
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Shows text in the WinPopup1 popup. The text "0" means there is nothing to show, so the
    ''' results of descripcion_rango and validacion_rango_informe can be passed straight in, as the
    ''' Validated handlers do.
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
    ''' Resets every criterion box and description label, then puts today's short date in TextBox16,
    ''' so a cleared form defaults to an end date of today.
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
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        TextBox16.Text = vb.Now.ToShortDateString
        campo_clave_tablas = 0
        ' Focus goes back to the first box of the Up/Down ring.
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the captions. Three pairs of labels take their wording from PRODUCTO1, PRODUCTO2 and
    ''' PRODUCTO3, and the &amp;-prefixed button texts give the Alt+M and Alt+L access keys.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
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
        CheckBox1.Text = "Compra"
        CheckBox2.Text = "Venta"
        CheckBox3.Text = "Ajuste"
        CheckBox4.Text = "Transferencia"
        CheckBox5.Text = "Devolución Venta"
        CheckBox6.Text = "Devolución Compra"
        CheckBox7.Text = "Orden de Produccción"
        CheckBox8.Text = "Producción Ingreso"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Order matters: AsignarEventos styles the controls before Limpiar and texto fill them, and
    ''' Configuraciones runs last so the saved window state and colours replace the designer values.
    ''' </summary>
    Private Sub FichaArticulo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Opens the BuscarCodigo dialog modally for one table and leaves the chosen key in
    ''' campo_clave_tablas. The four search variables are set before ShowDialog, so they hold this
    ''' table's field names while the dialog is open. The key is reset first, so Cancel leaves "0"
    ''' rather than the previous pick.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim BuscarC As New BuscarCodigo
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        BuscarC.Text = nombre_tabla
        BuscarC.ShowDialog()
        If BuscarC.DialogResult = DialogResult.OK Then
            Dim i As New parametros
            i = BuscarC.ResultadoBusqueda
            campo_clave_tablas = i.CodBuscar
        End If
        ' ResultadoBusqueda has already been read by this point; the dialog is disposed only after
        ' that.
        BuscarC.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to the next box. * (42) opens the SUCURSAL lookup, then shows the picked
    ''' record's NUMSUCURSAL in the box and its DESSUCURSAL in Label6. The other code boxes follow
    ''' the same pattern with their own table and label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)
            ' Old bindings are cleared first because Text can be bound only once per control; a
            ' second Add on the same property raises.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' The box is bound to column NUMCODIGO of the table named Table in the DataSet that
            ' DsRecorrerTabla returns for the picked key.
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' A description of "0" is shown as a blank label instead.
            If Label6.Text = "0" Then Label6.Text = ""
            ' Handled keeps the * itself from being typed into the box.
            e.Handled = True
        End If
        ' KeyAscii is not changed in this handler, so this catches only a NUL character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label7.Text = "0" Then Label7.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            ' Uses buscar_producto instead of buscar_tabla. The dialog lists the product join, but
            ' the box shows the CODIGOBARRA of the chosen CODPRODUCTO.
            buscar_producto()
            TextBox3.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            ' DESPRODUCTO of the chosen product goes into Label10; TextBox4 repeats this with
            ' Label11.
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label10.Text = "0" Then Label10.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            TextBox4.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label11.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label11.Text = "0" Then Label11.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' FAMILIA from-box. TextBox8 repeats it with Label20, the LINEA boxes use Label21 and Label22,
    ''' and the RUBRO boxes use Label25 and Label27.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))

            Label19.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label19.Text = "0" Then Label19.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then Label20.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            TextBox9.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then Label21.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            TextBox10.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label22.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label22.Text = "0" Then Label22.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            TextBox11.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label25.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label25.Text = "0" Then Label25.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            TextBox12.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label27.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label27.Text = "0" Then Label27.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date box: only digits, /, space, *, Backspace and Enter get through. Any other key is set to
    ''' 0 and swallowed by the Handled check at the end.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Dim cadena_numeros As Object
        cadena_numeros = "/0123456789" & Chr(8) & Chr(13) & " *"
        '8 BACKSPACE
        '13 ENTER
        If vb.InStr(cadena_numeros, vb.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' A slash is appended before a digit typed when the text is 2 or 5 characters long, so
            ' typing 12345678 gives 12/34/5678.
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5 Then
                    TextBox15.AppendText("/")
                End If
            End If
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
            ' * fills in today's short date, and Handled keeps the * itself out of the box.
            If KeyAscii = 42 Then
                TextBox15.Text = vb.Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cadena_numeros As Object
        cadena_numeros = "/0123456789" & Chr(8) & Chr(13) & " *"
        '8 BACKSPACE
        '13 ENTER
        If vb.InStr(cadena_numeros, vb.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5 Then
                    TextBox16.AppendText("/")
                End If
            End If
            ' Enter from the last date box moves to Mostrar, so the next Enter runs the report.
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
            If KeyAscii = 42 Then
                TextBox16.Text = vb.Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk a ring of the criterion boxes in the order 1, 2, 3, 4, 7, 8, 9, 10, 11, 12,
    ''' 15, 16, wrapping from TextBox16 to TextBox1 and back. Each KeyDown handler below holds one
    ''' link of that ring.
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
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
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
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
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
    ''' Validaciones must pass before ArmarCondicion runs, and ArmarCondicion must run before
    ''' FichaArticulo, which sends the newly built condiciones to the report. When a check fails,
    ''' nothing is rebuilt and no report opens.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            FichaArticulo()
        End If
    End Sub

#Region "Arma cadena"

    ''' <summary>
    ''' Doubles single quotes so a value stays inside its quoted SQL literal: a'b becomes a''b.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds condiciones from the five from/to pairs. A pair adds a range when both boxes are
    ''' filled, only &gt;= when just the from box is, only &lt;= when just the to box is, and
    ''' nothing when both are empty. Every fragment starts with "AND " and ends with a space:
    ''' TextBox1 = 1 and TextBox8 = 5 give "AND NUMSUCURSAL &gt;= '1' AND NUMFAMILIA &lt;= '5' ".
    ''' Values are trimmed, quote-escaped and compared as quoted literals; the dates go to the
    ''' report separately.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND NUMSUCURSAL >= '" & TextoSql(TextBox1.Text.Trim) & "' AND NUMSUCURSAL <= '" & TextoSql(TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND NUMSUCURSAL >= '" & TextoSql(TextBox1.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND NUMSUCURSAL <= '" & TextoSql(TextBox2.Text.Trim) & "' "
        End If

        ' The product pair filters column CODIGO with the box text, which the lookup fills from
        ' CODIGOBARRA.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CODIGO >= '" & TextoSql(TextBox3.Text.Trim) & "' AND CODIGO <= '" & TextoSql(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND CODIGO >= '" & TextoSql(TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CODIGO <= '" & TextoSql(TextBox4.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND NUMFAMILIA >= '" & TextoSql(TextBox7.Text.Trim) & "' AND NUMFAMILIA <= '" & TextoSql(TextBox8.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND NUMFAMILIA >= '" & TextoSql(TextBox7.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND NUMFAMILIA <= '" & TextoSql(TextBox8.Text.Trim) & "' "
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND NUMLINEA >= '" & TextoSql(TextBox9.Text.Trim) & "' AND NUMLINEA <= '" & TextoSql(TextBox10.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND NUMLINEA >= '" & TextoSql(TextBox9.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND NUMLINEA <= '" & TextoSql(TextBox10.Text.Trim) & "' "
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND NUMRUBRO >= '" & TextoSql(TextBox11.Text.Trim) & "' AND NUMRUBRO <= '" & TextoSql(TextBox12.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND NUMRUBRO >= '" & TextoSql(TextBox11.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND NUMRUBRO <= '" & TextoSql(TextBox12.Text.Trim) & "' "
        End If

    End Sub

    ''' <summary>
    ''' Resets orden to an empty string; no sort clause is built here.
    ''' </summary>
    Sub ArmarOrden()

        Dim orden_sql, orden_cli, orden_art As String
        orden = ""

    End Sub

#End Region

    ''' <summary>
    ''' Checks the SUCURSAL, FAMILIA, LINEA and product pairs in that order, comparing the untrimmed
    ''' texts as strings with &gt;. The first pair whose from text sorts after its to text shows a
    ''' message, focuses the to box and returns False.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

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

        ' Date checks run only when at least one date is filled. Each filled date is parsed with
        ' CDate under the current culture and written back as the parsed date's text. A parse
        ' failure names the box that is wrong.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim = "" Then
            Else
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try
            End If

            If TextBox16.Text.Trim = "" Then
            Else
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If

            ' With both dates present, a Hasta date earlier than the Desde date is rejected, for
            ' example the 1st against the 10th of the same month. Equal dates pass.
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
    ''' Runs when focus leaves the box. descripcion_rango gets the box, Label6 and the SUCURSAL
    ''' fields, and validacion_rango_informe checks the pair. Mensaje shows any result other than
    ''' "0". Each Validated handler below follows this pattern for its own pair.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' For products, the field argument puts PRODUCTOACTIVO = 1 AND in front of CODIGOBARRA,
        ' unlike the plain column names passed for the other pairs.
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO= 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    ''' <summary>
    ''' On leaving the box, text that IsDate accepts is rewritten as the parsed date, and any other
    ''' non-empty text is cleared with a message.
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
    ''' Works like buscar_tabla but for products, using a joined source. The INNER JOIN to RUBRO
    ''' lists only products whose CODRUBRO matches a RUBRO row. COLOR and TALLE are outer-joined,
    ''' and ISNULL turns a missing match into an empty part of the description, such as "name -
    ''' rubro -  - ".
    ''' </summary>
    Public Sub buscar_producto()
        Dim BuscarC As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"

        NombretablaBus = "PRODUCTOS P " &
        "INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO " &
        "LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA " &
        "LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"

        ' This filter keeps active products and ends at the '=' of the company condition, with no
        ' value of its own.
        BuscarC.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        BuscarC.Text = "PRODUCTOS"
        BuscarC.ShowDialog()
        If BuscarC.DialogResult = DialogResult.OK Then
            Dim i As New parametros
            i = BuscarC.ResultadoBusqueda
            campo_clave_tablas = i.CodBuscar
        End If
        BuscarC.Dispose()
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub


    ''' <summary>The movements of the products of the ranges (condiciones) between the dates of TextBox15 and TextBox16.</summary>
    Private Sub FichaArticulo()
        ' Label6 and Label7 pass the SUCURSAL descriptions shown on screen, not the codes; the
        ' codes reach the report only through condiciones. An empty date box passes an empty
        ' string.
        MostrarInforme(New Reportes.infFichaArticulo, informe.InfMovimientosReferencia(Label6.Text, Label7.Text, TextBox15.Text.Trim, TextBox16.Text.Trim, condiciones))
    End Sub
End Class
End Namespace
