' A Windows Forms screen that collects ranges of branch, product code, product description,
' supplier and purchase date, plus a report currency, exchange rate and up to three sort columns,
' and opens a purchases-movement report from them. In each range box, '*' opens a search dialog;
' the key picked there lands in campo_clave_tablas, which then fills the box and its description
' label. Enter and the arrow keys move focus around a fixed cycle. On Mostrar, Validaciones must
' pass before ArmarCondicion and ArmarOrden rebuild the shared condiciones and orden strings that
' infMovimientoCompras passes to the report data source. Load styles the controls, resets the
' fields with a default currency and its rate for the 'hasta' date, and applies the window state
' and gradient colours saved in ElriVo.xml, which Closing writes back.
Imports System.Windows.Forms
Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports System.ComponentModel

Namespace stock
Partial Public Class MovimientoCompras
    Inherits System.Windows.Forms.Form
#Region "Variables"
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Single helper instance shared by every lookup on this form: search results, descriptions,
    ''' range messages, the default currency, its decimals and its rate.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Both strings are rebuilt from empty on each Mostrar click and read only by
    ''' infMovimientoCompras, so they never carry criteria over from an earlier report.
    ''' </summary>
    Dim condiciones As String = "", orden As String = ""
    Dim existencia As Long = 0
    ''' <summary>
    ''' campo_clave_tablas holds the key of the row picked in the most recent search dialog. It is
    ''' reset to 0 before each dialog, so a cancelled search leaves 0 and the lookups that follow
    ''' find nothing to show.
    ''' </summary>
    Dim costo As Long = 0, campo_clave_tablas As String, moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color1 and Color2 hold the gradient colour names captured in ColorChanged, and Closing
    ''' persists them. candecimales is the decimal count sent to the report, set by DecimalMoneda;
    ''' canDecimales at the report call is the same field, because VB names are case-insensitive.
    ''' </summary>
    Dim Color1, Color2 As String, candecimales As Integer
#End Region

#Region "Configuraciones"

    ''' <summary>
    ''' Repaints so the gradient uses the new colour at once, then keeps the colour names as text,
    ''' because Closing stores names in ElriVo.xml and Configuraciones reads them back with
    ''' Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh() 'Redraw the gradient
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient, from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right, instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim GradientBrush As Brush
        ' Drawing errors are swallowed so painting never raises, and the Finally disposes the
        ' brush whether or not FillRectangle ran.
        Try
            GradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)  ' Gradient mode
            e.Graphics.FillRectangle(GradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If GradientBrush IsNot Nothing Then
                GradientBrush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so after a resize the whole form must be
    ''' repainted, or the old gradient would stay stretched to the previous size.
    ''' </summary>
    Private Sub MovimientoCompras_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file must exist and contain
    ''' configuration/Usuario, or Load or the loop throws. For the key MovimientoCompras, a value of
    ''' "1" means maximised and anything else means normal. The colour keys hold names read back
    ''' with Color.FromName, so the stored text must be a known colour name.
    ''' </summary>
    Sub Configuraciones()

        Dim a As System.Reflection.Assembly
        a = System.Reflection.Assembly.GetExecutingAssembly()
        Dim direccion As String = a.Location
        Dim ficheroconfiguracion As String
        ficheroconfiguracion = direccion
        ficheroconfiguracion = Path.GetDirectoryName(direccion)
        ' The configuration file sits beside the executing assembly, not in the working directory,
        ' so the form reads the same file however the program was started.
        Dim fi As New FileInfo(ficheroconfiguracion & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fi.FullName)

        ' Child nodes of Usuario other than "add" are skipped. Every "add" node must carry a key
        ' attribute, because GetNamedItem returns Nothing for a missing one and reading its Value
        ' then throws.
        For Each xmlNode As XmlNode In xmlDoc("configuration")("Usuario")
            If (xmlNode.Name = "add") Then
                If (xmlNode.Attributes.GetNamedItem("key").Value = "MovimientoCompras") Then
                    If (xmlNode.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (xmlNode.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1") Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (xmlNode.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2") Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes the current window state and gradient colour names back into the same "add" entries
    ''' that Configuraciones reads. The file and its configuration/Usuario node must exist here too,
    ''' or closing the form raises.
    ''' </summary>
    Private Sub MovimientoCompras_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim a As System.Reflection.Assembly
        a = System.Reflection.Assembly.GetExecutingAssembly()
        Dim direccion As String = a.Location
        Dim ficheroconfiguracion As String
        ficheroconfiguracion = direccion
        ficheroconfiguracion = Path.GetDirectoryName(direccion)
        Dim fi As New FileInfo(ficheroconfiguracion & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fi.FullName)

        ' Only the three keys of this form are rewritten. Every other entry in the file stays as
        ' loaded and is saved back unchanged.
        For Each xmlNode As XmlNode In xmlDoc("configuration")("Usuario")
            If (xmlNode.Name = "add") Then
                If (xmlNode.Attributes.GetNamedItem("key").Value = "MovimientoCompras") Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (xmlNode.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1") Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If (xmlNode.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2") Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Saving overwrites ElriVo.xml in place with the whole document, including the entries of
        ' other forms read in above.
        xmlDoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Applies the user font sizes and colours by control type, and hooks Salir so Esc closes the
    ''' form from any control. It walks only the direct children of elControl and does not recurse,
    ''' so controls nested inside containers are neither styled nor hooked.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As New Funcion.Funcion
        ' Each configured size is enlarged by a quarter point. For example, a TAMANO1 of 8 gives a
        ' font size of 8.25.
        Dim fuente1 As Single = CDbl(TAMANO1) + 0.25
        Dim fuente2 As Single = CDbl(TAMANO2) + 0.25
        Dim fuente3 As Single = CDbl(TAMANO3) + 0.25
        Dim fuente4 As Single = CDbl(TAMANO4) + 0.25
        For Each ctrl As Control In elControl.Controls
            ' The handler is added once for each call, so calling this routine twice would attach
            ' Salir twice to every control.
            AddHandler ctrl.KeyPress, AddressOf Salir
            ' Matching is on the exact runtime type name, so a subclass with a different name
            ' falls through all four groups and keeps its designer font and colour.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR1), Funcion.ColorGreen(CONCOLOR1), Funcion.ColorBlue(CONCOLOR1))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR2), Funcion.ColorGreen(CONCOLOR2), Funcion.ColorBlue(CONCOLOR2))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR4), Funcion.ColorGreen(CONCOLOR4), Funcion.ColorBlue(CONCOLOR4))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR3), Funcion.ColorGreen(CONCOLOR3), Funcion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Character 27 is Escape. Any control hooked in AsignarEventos closes the form on it, and the
    ''' Closing handler then saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The lookup and range helpers return "0" when there is nothing to report, so that value shows
    ''' no popup. Any other text appears in an auto-hiding popup titled ElriVo.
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
    ''' Returns every criterion to its initial state: all three sort orders ascending, the sort
    ''' lists reloaded, today's date as 'hasta', and the default currency with its rate and
    ''' decimals.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = "" : TextBox8.Text = "" : TextBox9.Text = ""
        TextBox10.Text = "" : TextBox15.Text = "" : TextBox16.Text = ""

        Label2.Text = ""
        Label6.Text = "" : Label18.Text = "" : Label21.Text = ""
        Label22.Text = "" : Label30.Text = "" : Label33.Text = ""
        Label34.Text = ""

        CheckBox4.Checked = True : CheckBox5.Checked = True : CheckBox6.Checked = True
        ' Clearing and reloading the items also drops any selection, so no sort column stays
        ' chosen after a reset.
        ComboBox1.Items.Clear() : ComboBox2.Items.Clear() : ComboBox3.Items.Clear()
        cargarcombobox1() : cargarcombobox2() : cargarcombobox3()
        ComboBox1.Enabled = True : ComboBox2.Enabled = True : ComboBox3.Enabled = True
        campo_clave_tablas = 0
        ' The 'hasta' date must be filled before MonedaPredeterminada, because the rate lookup in
        ' MonedaCotizacion reads that date from TextBox16.
        TextBox16.Text = Now.ToShortDateString
        Call MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips. The &amp; in each button caption sets its Alt access
    ''' key.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label10.Text = "Hasta Sucursal"
        Label4.Text = "Desde Codigo"
        Label12.Text = "Hasta Codigo"
        Label5.Text = "Desde Descripcion"
        Label13.Text = "Hasta Descripcion"
        Label3.Text = "Desde Proveedor"
        Label17.Text = "Hasta Proveedor"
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
        ' In VB, """" is a one-character string holding a double quote, so each small clear button
        ' shows just that mark.
        cmdLimpiar1.Text = """"
        cmdLimpiar2.Text = """"
        cmdLimpiar3.Text = """"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' These seven names must match the Case labels in ArmarOrden exactly. A name added here but
    ''' not there would never reach the ORDER BY text.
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
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Order matters: styling and event hooks come first, then the field reset with its default
    ''' currency, then the captions, and last the saved window state and colours, which override the
    ''' designer values.
    ''' </summary>
    Private Sub InformeProductos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
    End Sub
    ''' <summary>
    ''' Sets the shared search names (key column, number column, description expression, table)
    ''' before opening the modal BuscarCodigo dialog. On OK, the chosen key is copied into
    ''' campo_clave_tablas; otherwise it stays 0.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim BusquedaCodigo As New BuscarCodigo
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        campo_clave_tablas = 0
        BusquedaCodigo.Text = nombre_tabla
        BusquedaCodigo.ShowDialog()
        ' Any result other than OK, including closing the dialog, keeps the 0 set above, so
        ' callers treat 0 as "nothing chosen".
        If BusquedaCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim results As parametros = BusquedaCodigo.ResultadoBusqueda
            campo_clave_tablas = results.CodBuscar
        End If
        BusquedaCodigo.Dispose()
    End Sub
    ''' <summary>
    ''' Character 13 (Enter) moves focus to the 'hasta' branch box. Character 42 ('*') runs a branch
    ''' search and fills this box and Label18 from the key picked there.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            TextBox2.Focus()
        End If

        If keyA = 42 Then
            Dim rs As New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' A control property accepts only one binding, so the binding from the previous search
            ' must be cleared before a new one is added, or Add raises.
            TextBox1.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' Binds Text to column NUMCODIGO of the table named "Table" in the returned DataSet,
            ' so the box shows the picked branch's number.
            TextBox1.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' A lookup result of "0" means nothing was found, as after a cancelled search, so the
            ' label is blanked instead of showing 0.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            ' Marking the key handled keeps the '*' itself out of the text box.
            e.Handled = True
        End If

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same search pattern as TextBox1, for the 'hasta' branch. It fills Label30, and Enter moves
    ''' on to the first product code box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            TextBox7.Focus()
        End If

        If keyA = 42 Then
            Dim rs As New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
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

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same search pattern, for the 'desde' supplier. The description is the trimmed surname and
    ''' name joined by a comma, built in SQL, and it goes to Label2.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            TextBox4.Focus()
        End If

        If keyA = 42 Then
            Dim rs As New DataSet
            Call buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", 2)
            TextBox3.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label2.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            If Label2.Text = "0" Then
                Label2.Text = ""
            End If
            e.Handled = True
        End If

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same supplier search for the 'hasta' end, filling Label6. Enter moves on to the 'desde'
    ''' purchase date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            TextBox15.Focus()
        End If

        If keyA = 42 Then
            Dim rs As New DataSet
            Call buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", 2)
            TextBox4.DataBindings.Clear()
            rs.Dispose()
            rs.Clear()
            rs = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", rs, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            e.Handled = True
        End If

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product search for the 'desde' code. The box shows the product's CODIGOBARRA, and Label21
    ''' shows its DESPRODUCTO.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            TextBox8.Focus()
        End If
        If keyA = 42 Then
            Dim rs As New DataSet
            Call buscar_producto()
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

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product version of buscar_tabla. It searches a joined product query instead of a single
    ''' table and limits the list to active products through sentencia_where.
    ''' </summary>
    Sub buscar_producto()
        Dim BusquedaCodigo As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        ' ISNULL turns a missing category, colour or size into empty text, so a product with no
        ' colour still shows a line such as "SHIRT - CATEGORY -  - M" rather than nothing.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        ' The inner join keeps only products with a matching RUBRO. The two left joins keep
        ' products with no colour or size, pairing each of those tables on both number and
        ' company.
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        BusquedaCodigo.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        BusquedaCodigo.Text = "PRODUCTOS"
        BusquedaCodigo.ShowDialog()
        If BusquedaCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim results As parametros = BusquedaCodigo.ResultadoBusqueda
            campo_clave_tablas = results.CodBuscar
        End If
        BusquedaCodigo.Dispose()
    End Sub
    ''' <summary>
    ''' Product search for the 'hasta' code, filling Label33. TextBox7 and TextBox8 feed the
    ''' CODIGOBARRA range in ArmarCondicion.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            TextBox9.Focus()
        End If

        If keyA = 42 Then
            Dim rs As New DataSet
            Call buscar_producto()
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

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product search whose description goes to Label22. ArmarCondicion and Validaciones use
    ''' Label22's text, not this box's code, as the 'desde' end of the description range.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            TextBox10.Focus()
        End If

        If keyA = 42 Then
            Dim rs As New DataSet
            Call buscar_producto()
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

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product search whose description goes to Label34, the 'hasta' description end. Enter jumps
    ''' to the 'desde' supplier, following the focus cycle rather than screen order.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            TextBox3.Focus()
        End If

        If keyA = 42 Then
            Dim rs As New DataSet
            Call buscar_producto()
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

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Limits date entry to digits, '/', space, Backspace, Enter and '*'. Any other key is
    ''' swallowed by setting keyA to 0.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        Dim Fecha As Object
        Fecha = ("/0123456789*" & Chr(8) & Chr(13) & " ")

        ' InStr returns 0 when the typed character is not in the allowed set, which marks the key
        ' for rejection below.
        If InStr(Fecha, Chr(keyA)) = 0 Then
            keyA = 0
        Else
            ' Inserts the separators automatically. Typing 1, 5, 0 gives "15" and then, before the
            ' 0 lands, "15/", so the text becomes "15/0"; the same happens again at length 5 for
            ' the month.
            If keyA >= 48 And keyA <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If

            If keyA = 13 Then
                TextBox16.Focus()
            End If

            ' '*' replaces the whole text with today's short date, and the asterisk itself is
            ' swallowed.
            If keyA = 42 Then
                TextBox15.Text = Now.ToShortDateString
                keyA = 0
            End If
        End If

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same date entry rules as TextBox15, for the 'hasta' date. Enter moves on to the currency
    ''' box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        Dim Fecha As Object
        Fecha = ("/0123456789*" & Chr(8) & Chr(13) & " ")

        If InStr(Fecha, Chr(keyA)) = 0 Then
            keyA = 0
        Else
            If keyA >= 48 And keyA <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/")
            End If

            If keyA = 13 Then
                TextBox13.Focus()
            End If

            If keyA = 42 Then
                TextBox16.Text = Now.ToShortDateString
                keyA = 0
            End If
        End If

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Currency number entry. It accepts letters (including Spanish accented ones), digits, a few
    ''' symbols, space, Backspace, Enter and '*'; any other key is swallowed.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))

        Dim nombres As Object
        nombres = ("abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*")
        If InStr(nombres, Chr(keyA)) = 0 Then
            keyA = 0
        Else
            If keyA = 13 Then
                TxtMoneda1.Focus()
            End If

            ' '*' opens the MONEDA search. Only a real pick updates the box: Tag gets the currency
            ' key used by MonedaCotizacion and the report, Text gets its number, and Label9 gets
            ' its name.
            If keyA = 42 Then
                keyA = 0
                campo_clave_tablas = 0
                Call buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
                If campo_clave_tablas <> 0 Then
                    TextBox13.Tag = campo_clave_tablas
                    TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                    Label9.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                End If
            End If
        End If

        If keyA = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the rate box goes straight to the Mostrar button, the last stop of the Enter chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyA As Short = CShort(Asc(e.KeyChar))
        If keyA = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The arrow handlers form one closed cycle: branch from/to, code from/to, description from/to,
    ''' supplier from/to, date from/to, currency, rate, and from the rate back to the 'desde'
    ''' branch. Up walks the same cycle backwards.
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
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' Nothing is built or shown unless every check passes. The condition and the order are rebuilt
    ''' before the report is created, because infMovimientoCompras reads both fields.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            Call ArmarOrden()
            Me.infMovimientoCompras()
        End If
    End Sub
    ''' <summary>
    ''' Shows the purchase lines of the ranges (condiciones) in the report currency, in the order
    ''' that ArmarOrden built.
    ''' </summary>
    Private Sub infMovimientoCompras()
        Ver = New VerInformes
        reporte = New Reportes.infMovimientoCompras
        ' The currency key comes from TextBox13.Tag, not its text, so Tag must hold the key set by
        ' the search or the default currency. The two dates are passed as typed, alongside the
        ' filter and sort text.
        reporte.SetDataSource(informe.InfMovimientoCompras(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text, condiciones, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a SQL string literal. For example,
    ''' O'Brien becomes O''Brien.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Builds the WHERE fragment for the report. Each range may have both ends, one end or neither,
    ''' and a missing end leaves that side open.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If CheckBox3.Checked = False Then

            ' condiciones para filtrar por SUCURSAL
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                ' Example: branch "001" to "005" adds "AND S.NUMSUCURSAL >= '001' AND
                ' S.NUMSUCURSAL <= '005' ". The values are compared as text in SQL, and each
                ' fragment ends with a space so the next one can follow.
                condiciones = condiciones + "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text.Trim) & "' "
            End If

            ' condiciones para filtrar por CODIGO DE PRODUCTO
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                ' Product codes are filtered on CODIGOBARRA, the same column the product search
                ' writes into TextBox7 and TextBox8.
                condiciones = condiciones + "AND P.CODIGOBARRA >= '" & EscaparComillas(TextBox7.Text.Trim) & "' AND P.CODIGOBARRA <= '" & EscaparComillas(TextBox8.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND P.CODIGOBARRA >= '" & EscaparComillas(TextBox7.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND P.CODIGOBARRA <= '" & EscaparComillas(TextBox8.Text.Trim) & "' "
            End If

            ' condiciones para filtrar por DESCRIPCION DE PRODUCTO
            If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length <> 0 Then
                ' The description range comes from Label22 and Label34, which the product searches
                ' on TextBox9 and TextBox10 fill with DESPRODUCTO.
                condiciones = condiciones + "AND P.DESPRODUCTO >= '" & EscaparComillas(Label22.Text.Trim) & "' AND P.DESPRODUCTO <= '" & EscaparComillas(Label34.Text.Trim) & "' "
            End If
            If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND P.DESPRODUCTO >= '" & EscaparComillas(Label22.Text.Trim) & "' "
            End If
            If Label22.Text.Trim.Length = 0 And Label34.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND P.DESPRODUCTO <= '" & EscaparComillas(Label34.Text.Trim) & "' "
            End If

            ' condiciones para filtrar por PROVEEDOR
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                ' NUMPROVEEDOR carries no table alias, unlike the other columns, so it relies on
                ' the report query having only one column of that name.
                condiciones = condiciones + "AND NUMPROVEEDOR >= '" & EscaparComillas(TextBox3.Text.Trim) & "' AND NUMPROVEEDOR <= '" & EscaparComillas(TextBox4.Text.Trim) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND NUMPROVEEDOR >= '" & EscaparComillas(TextBox3.Text.Trim) & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND NUMPROVEEDOR <= '" & EscaparComillas(TextBox4.Text.Trim) & "' "
            End If

            ' condiciones para filtrar por FECHA COMPRA
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' BETWEEN includes both ends. Each date is cast from the text typed in the box, so
                ' the SQL server's date format settings decide how "01/02/2024"-style text is
                ' read.
                condiciones = condiciones + "AND C.FECHACOMPRA BETWEEN CAST('" & EscaparComillas(TextBox15.Text.Trim) & "' AS DATETIME) AND CAST('" & EscaparComillas(TextBox16.Text.Trim) & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND C.FECHACOMPRA >= CAST('" & EscaparComillas(TextBox15.Text.Trim) & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND C.FECHACOMPRA <= CAST('" & EscaparComillas(TextBox16.Text.Trim) & "' AS DATETIME) "
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the ORDER BY list from the three sort combos. Each chosen level adds its column, plus
    ''' " DESC" when its Asc box is unchecked.
    ''' </summary>
    Sub ArmarOrden()
        orden = ""
        Dim desde, desde2, desde3 As String
        ' With nothing selected, SelectedItem is Nothing and no Case matches, so desde stays
        ' Nothing. Trim then turns that into "" and the level is skipped.
        Select Case ComboBox1.SelectedItem
            Case "NROCOMPROBANTE"
                desde = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                desde = "TIPOCOMPROBANTE"
            Case "FECHACOMPRA"
                desde = "FECHACOMPRA"
            Case "PROVEEDOR"
                desde = "PROVEEDOR"
            Case "CANTIDAD"
                desde = "CANTIDAD"
            Case "COSTOUNITARIO"
                desde = "COSTOUNITARIO"
            Case "TOTALCOMPRA"
                desde = "TOTALCOMPRA"
        End Select
        Select Case ComboBox2.SelectedItem
            Case "NROCOMPROBANTE"
                desde2 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                desde2 = "TIPOCOMPROBANTE"
            Case "FECHACOMPRA"
                desde2 = "FECHACOMPRA"
            Case "PROVEEDOR"
                desde2 = "PROVEEDOR"
            Case "CANTIDAD"
                desde2 = "CANTIDAD"
            Case "COSTOUNITARIO"
                desde2 = "COSTOUNITARIO"
            Case "TOTALCOMPRA"
                desde2 = "TOTALCOMPRA"
        End Select
        Select Case ComboBox3.SelectedItem
            Case "NROCOMPROBANTE"
                desde3 = "NROCOMPROBANTE"
            Case "TIPOCOMPROBANTE"
                desde3 = "TIPOCOMPROBANTE"
            Case "FECHACOMPRA"
                desde3 = "FECHACOMPRA"
            Case "PROVEEDOR"
                desde3 = "PROVEEDOR"
            Case "CANTIDAD"
                desde3 = "CANTIDAD"
            Case "COSTOUNITARIO"
                desde3 = "COSTOUNITARIO"
            Case "TOTALCOMPRA"
                desde3 = "TOTALCOMPRA"
        End Select

        ' Levels 2 and 3 are added only when level 1 is set, so the list never starts with a
        ' comma.
        If Trim(desde).Length <> 0 Then
            If Trim(desde).Length <> 0 Then
                orden = orden & " " & desde & ""
                If CheckBox4.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If
            If Trim(desde2).Length <> 0 Then
                ' Example: level 1 FECHACOMPRA unchecked and level 2 PROVEEDOR checked give "
                ' FECHACOMPRA DESC, PROVEEDOR ". Each later level starts with ", ".
                orden = orden & ", " & desde2 & " "
                If CheckBox5.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If
            If Trim(desde3).Length <> 0 Then
                orden = orden & ", " & desde3 & " "
                If CheckBox6.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stops at the first failing check: it shows a message, moves focus to the offending box and
    ''' returns False. It returns True only when every range is in order and both currency and rate
    ''' are filled.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Compares the raw texts as strings, with the project's text comparison setting, not
            ' as numbers or dates.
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
        ' Each non-empty date is parsed with CDate and written back in the standard short form.
        ' Text that cannot be parsed fails here, before any SQL is built.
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
                ' This check runs only after both dates have been parsed, so both CDate calls
                ' succeed at this point.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        ' Currency and rate are both required. The currency check comes first, so an empty rate is
        ' reported only once a currency is present.
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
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
    ''' When focus leaves a branch box, its description label is refreshed and the pair is
    ''' rechecked. Each helper returns a message, or "0" for none, which Mensaje filters out.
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
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label22, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        ' For the description range, the range check compares the labels filled from TextBox9 and
        ' TextBox10, not the codes typed in those boxes.
        Mensaje(sentFuncion.validacion_rango_informe(Label22, Label34))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label34, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Label22, Label34))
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
    ''' Normalises the 'desde' date and warns when it falls after 'hasta'. It only refocuses the box
    ''' and does not block leaving it; Validaciones blocks later. An empty box is left empty.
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
    ''' Same checks for the 'hasta' date. Unlike TextBox15, an empty 'hasta' is refilled with
    ''' today's date, so this end of the range is never left blank.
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
    ''' After the currency is checked, a non-empty entry reloads its decimals and today's-date rate;
    ''' an empty one falls back to the default currency.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox13, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox13.Text.Trim <> "" Then
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Else
            Call MonedaPredeterminada()
        End If
    End Sub
    ''' <summary>
    ''' A second sort level cannot be chosen before the first. The list is reloaded to drop the
    ''' selection, and picking the same column as level 1 clears the choice.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            cargarcombobox2()
            ComboBox1.Focus()
        Else
            If ComboBox2.Text = ComboBox1.Text Then
                ' Setting SelectedIndex to -1 raises this event again. The text is then empty and
                ' differs from ComboBox1's, so the second pass changes nothing.
                ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Level 3 needs level 2 set, and it may not repeat either earlier column.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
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
    Private Sub cmdLimpiar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub
    ''' <summary>
    ''' Level 2 can only be cleared once level 3 is empty, so the chosen levels always stay
    ''' contiguous from level 1.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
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
    Private Sub cmdLimpiar3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub
    ''' <summary>
    ''' Loads the default currency by PRIORIDAD. The bindings are added only to copy the first row's
    ''' name, number and key into Label9 and TextBox13, then removed at once so later edits are not
    ''' tied to ds.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
        Finally
            ' Any failure above is swallowed. An empty currency box after the attempt is the only
            ' signal, reported as a missing default currency.
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the Cotizacion1Venta rate for the currency key in TextBox13.Tag on the 'hasta' date.
    ''' As with the default currency, the binding is used once to copy the value and then cleared.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsMone As New DataSet
            dsMone = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox13.Tag), TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMone, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
        Finally
            ' A lookup error or a missing rate both leave the box empty, and both produce the same
            ' message naming the 'hasta' date.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox16.Text + " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate decimal counts. The rate box follows the company-wide DecimalPrincipal
    ''' flag, while the report's candecimales follows the DECIMALES column of the selected currency.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
        End If
        ' Looks the currency up by the number shown in TextBox13, not by its key. A result of "0"
        ' gives whole numbers in the report; anything else gives CANDECIMALESIMPORTE decimals.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo) = "0" Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
#End Region

End Class
End Namespace
