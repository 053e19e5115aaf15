' Collects ranges for branch, product code, product description, supplier and order date, plus a
' report currency and exchange rate, checks them, and shows a purchase order report built from
' them. Loading runs AsignarEventos, Limpiar, texto and Configuraciones in that order. Closing
' writes the window state and gradient colours back to an XML settings file beside the assembly.
' Each range box moves on with Enter, opens a lookup with '*' through the shared Campo_*_tablas
' values, and fills its description label when validated. Mostrar runs Validaciones, then
' ArmarCondicion to fill the condiciones and orden fields, then ControlOrdenCompras, which passes
' both to the report's data source. Option Compare Text makes every string comparison here ignore
' case, including =, > and Select Case.
Option Compare Text
Imports System.Windows.Forms
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports Funcion
Imports System.Xml
Namespace stock
Partial Public Class RangoMovimientoOrdenCompra
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper for the database lookups used by the Validated handlers and the currency
    ''' methods; each call passes EmpCodigo along.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Set by ArmarCondicion to a run of " AND ..." clauses, or to empty when no filter applies,
    ''' and read by ControlOrdenCompras.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Extra sort suffix chosen in ComboBox1, empty for NINGUNO. Unlike condiciones it is not
    ''' cleared at the start of ArmarCondicion, so a ComboBox1 text that matches no case keeps the
    ''' previous suffix.
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' These hold colour names and are set only by ColorChanged, so they stay unset until one of
    ''' the pickers changes. Closing writes them back to ElriVo.xml.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Decimal places for report amounts, set by DecimalMoneda from the selected currency and
    ''' passed to the report data source. It stays 0 until a rate has been read successfully, since
    ''' DecimalMoneda runs only then.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. The names are stored so that
    ''' Funcion.AColor can read them back on the next load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        ' Color.Name gives the name of a known colour, or the hex ARGB text for a custom one, and
        ' either form is what gets stored.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient, from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, instead of the plain back colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush = Nothing
        ' Any failure is swallowed so painting never raises. For example, the brush constructor
        ' rejects a client rectangle with zero width or height, as when the form is minimised, and
        ' the background then simply stays unpainted.
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
              TopLeftColor.Color, _
              BottomRightColor.Color, _
              System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ object, so it is disposed on every path; after a failed
            ' constructor br stays Nothing and nothing is disposed.
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub
    Private Sub RangoMovimientoOrdenCompra_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A gradient depends on the whole client size, so the full form is repainted. Otherwise
        ' only the newly exposed strips would get the new gradient and visible bands would remain.
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly, under configuration/Usuario.
    ''' Nodes other than "add", such as comments, are skipped. An "add" element without a key or
    ''' value attribute makes GetNamedItem return Nothing and the loop throws.
    ''' </summary>
    Public Sub Configuraciones()
        ' The settings file is found next to the running assembly, not in the working directory,
        ' so it is located wherever the program is started from.
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim aa As String = asm.Location
        Dim a As String = aa
        a = System.IO.Path.GetDirectoryName(aa)
        Dim archivo2 As New System.IO.FileInfo(a + "\ElriVo.xml")
        Dim xDoc As New System.Xml.XmlDocument()
        xDoc.Load(archivo2.FullName)

        Dim nodoConfig As System.Xml.XmlNode
        ' Indexing by name returns the first child element with that name. If configuration or
        ' Usuario is absent, the indexer yields Nothing and the loop throws before any setting is
        ' applied.
        For Each nodoConfig In xDoc("configuration")("Usuario")
            If nodoConfig.Name = "add" Then
                ' Entries for other forms in the same section are passed over; under Option
                ' Compare Text the key match ignores case.
                If nodoConfig.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompra" Then
                    ' Only the value "1" maximises; any other value, empty included, gives the
                    ' normal state.
                    If nodoConfig.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodoConfig.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompraColor1" Then
                    ' The stored text goes through Funcion.AColor to become a Color; it is the
                    ' value the Closing handler writes.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodoConfig.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodoConfig.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompraColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodoConfig.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
    Private Sub RangoMovimientoOrdenCompra_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Same location as Configuraciones, so the file read on load is the one written here.
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim aa As String = asm.Location
        Dim a As String = aa
        a = System.IO.Path.GetDirectoryName(aa)
        Dim archivo2 As New System.IO.FileInfo(a + "\ElriVo.xml")
        ' Create a new XmlDocument object.
        Dim xDoc As New System.Xml.XmlDocument()

        ' Load the XML data from the file.
        xDoc.Load(archivo2.FullName)
        Dim nodoConfig As System.Xml.XmlNode

        ' Only existing add entries whose keys match are updated. A key missing from the file is
        ' not added, so that setting is not kept.
        For Each nodoConfig In xDoc("configuration")("Usuario")
            If nodoConfig.Name = "add" Then
                If nodoConfig.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompra" Then
                    ' Maximised is saved as "1" and every other state, minimised included, as "0",
                    ' which Configuraciones turns back into Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodoConfig.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoConfig.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodoConfig.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompraColor1" Then
                    nodoConfig.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodoConfig.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompraColor2" Then
                    nodoConfig.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save the XML data back to the file.
        xDoc.Save(archivo2.FullName)
    End Sub
    ''' <summary>
    ''' Restyles the direct children of elControl by exact runtime type name and hooks Escape on
    ''' each of them. Controls nested inside a GroupBox or panel are not visited, so they keep their
    ''' designer font and colour and get no Escape hook from here.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcionColores As New Funcion.Funcion
        Dim tamanoFuente1, tamanoFuente2, tamanoFuente3, tamanoFuente4 As Single
        ' Each size is its setting plus a quarter point, so a TAMANO1 of 8 gives 8.25-point text.
        tamanoFuente1 = TAMANO1 + 0.25
        tamanoFuente2 = TAMANO2 + 0.25
        tamanoFuente3 = TAMANO3 + 0.25
        tamanoFuente4 = TAMANO4 + 0.25
        For Each cc As Control In elControl.Controls

            ' Matching on GetType.Name means a derived control counts only if its own class name
            ' is listed, as TxtConta is.
            If cc.GetType.Name = "TextBox" Or cc.GetType.Name = "RadioButton" Or cc.GetType.Name = "TxtConta" Or cc.GetType.Name = "ComboBox" Then
                cc.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The colour setting is split into red, green and blue by the Funcion helpers, and
                ' each part is narrowed to a Byte for Color.FromArgb.
                cc.ForeColor = Color.FromArgb(CType(funcionColores.ColorRed(CONCOLOR1), Byte), CType(funcionColores.ColorGreen(CONCOLOR1), Byte), CType(funcionColores.ColorBlue(CONCOLOR1), Byte))
            End If
            ' Labels and group boxes share the second size and colour. Check boxes use the first
            ' size with the fourth colour, and buttons use the third size and third colour.
            If cc.GetType.Name = "Label" Or cc.GetType.Name = "GroupBox" Then
                cc.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cc.ForeColor = Color.FromArgb(CType(funcionColores.ColorRed(CONCOLOR2), Byte), CType(funcionColores.ColorGreen(CONCOLOR2), Byte), CType(funcionColores.ColorBlue(CONCOLOR2), Byte))
            End If
            If cc.GetType.Name = "CheckBox" Then
                cc.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cc.ForeColor = Color.FromArgb(CType(funcionColores.ColorRed(CONCOLOR4), Byte), CType(funcionColores.ColorGreen(CONCOLOR4), Byte), CType(funcionColores.ColorBlue(CONCOLOR4), Byte))
            End If
            If cc.GetType.Name = "Button" Then
                cc.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cc.ForeColor = Color.FromArgb(CType(funcionColores.ColorRed(CONCOLOR3), Byte), CType(funcionColores.ColorGreen(CONCOLOR3), Byte), CType(funcionColores.ColorBlue(CONCOLOR3), Byte))
            End If
            ' Every visited child gets the handler whatever its type, so Escape closes the form
            ' from any of them; it runs alongside each box's own KeyPress handler.
            AddHandler cc.KeyPress, AddressOf Salir
        Next cc
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' A message of "0" shows nothing, so callers can hand over a lookup result unchanged and let
    ''' "0" mean there is nothing to say. Any other text pops up with fading enabled and hides
    ''' itself.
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
    ''' Resets every range box and description label, reloads both combo boxes with their defaults,
    ''' sets the Hasta date to today and reloads the default currency and its rate, then puts focus
    ''' on the first branch box.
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
        ' Items are cleared before reloading; otherwise each Limpiar would add a second copy of
        ' every choice.
        ComboBox3.Items.Clear()
        ComboBox1.Items.Clear()
        CargarCombobox1()
        cargarcombobox3()
        ' Zeroing the shared lookup key keeps an earlier search result from being read as a new
        ' selection.
        Campo_clave_tablas = 0
        ' Rate box decimals start at the default; DecimalMoneda may lower them to 0 once the
        ' currency is known.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ' The Hasta date must be set before MonedaPredeterminada, because the rate lookup it
        ' triggers reads the date from TextBox16.
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label10.Text = "Hasta Sucursal"
        Label4.Text = "Desde Codigo"
        Label12.Text = "Hasta Codigo"
        Label5.Text = "Desde Descripcion"
        Label13.Text = "Hasta Descripcion"
        Label3.Text = "Desde Proveedor"
        Label17.Text = "Hasta Proveedor"
        Label8.Text = "Desde Fecha Orden"
        Label19.Text = "Hasta Fecha Orden"
        Label11.Text = "Moneda Informe"
        Label7.Text = "Cotizacion"
        CheckBox3.Text = "TODOS"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    Private Sub RangoMovimientoOrdenCompra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Configuraciones runs last, after the controls are filled, so the saved window state and
        ' colours are applied on top of the designer values.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Stores the column names in the shared ...Bus variables that BuscarCodigo reads, then opens
    ''' that dialog for the given table. Campo_clave_tablas stays 0 unless the dialog closes with
    ''' OK, in which case it holds the chosen key. The dialog is disposed here because ShowDialog
    ''' does not dispose the form on close.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscar_codigo As New BuscarCodigo
        Dim otrasucursal As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscar_codigo.Text = nombre_tabla
        buscar_codigo.ShowDialog()
        If buscar_codigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ResultadoBusqueda As parametros = buscar_codigo.ResultadoBusqueda
            Campo_clave_tablas = ResultadoBusqueda.CodBuscar
        End If
        buscar_codigo.Dispose()
    End Sub
    ''' <summary>
    ''' Enter (13) moves to the Hasta branch box. '*' (42) opens the branch search, and a nonzero
    ''' Campo_clave_tablas means a row was chosen: its key goes to Tag, its number to Text and its
    ''' description to Label18.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Clearing the key code marks the '*' as handled, so it never reaches the box as typed
            ' text; Enter is left unhandled.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the Hasta branch, filling Label30; Enter moves on to the first product code
    ''' box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Supplier search, whose description column is an SQL expression joining two trimmed columns
    ''' with a comma; Enter moves to the Hasta supplier box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta supplier, filling Label6; Enter moves on to the Desde date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product search by bar code; the key, code and description fill TextBox7's Tag, its Text and
    ''' Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta bar code, filling Label33.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Also a product search, but the description it puts in Label22 is what Validaciones and
    ''' ArmarCondicion use as the lower bound of the description range; the code shown in this box
    ''' is not filtered on.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper bound of the description range through Label34; Enter goes on to the Desde supplier
    ''' box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts only digits, '/', backspace, Enter and space; any other key is swallowed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim ValidChars As Object
        ValidChars = "/0123456789" & Chr(8) & Chr(13) & " "
        If InStr(CType(ValidChars, String), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii >= 48 And KeyAscii <= 57 Then       '¿La tecla presionada no es la tecla borrar?
            ' A slash is appended before the third and sixth digit, judged only by the current
            ' length, so typing 12345678 produces 12/34/5678. The digit itself then lands after
            ' the slash because AppendText moves the caret to the end.
            If (TextBox15.Text.Length = 2) Or (TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/") 'Adiciona el delimitador
            End If
        End If
        If KeyAscii = 13 Then
            ' Enter moves to the Hasta date.
            TextBox16.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same masking as the Desde date; Enter moves on to the currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim ValidChars As Object
        ValidChars = "/0123456789" & Chr(8) & Chr(13) & " "
        If InStr(CType(ValidChars, String), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii >= 48 And KeyAscii <= 57 Then       '¿La tecla presionada no es la tecla borrar?
            If (TextBox16.Text.Length = 2) Or (TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/") 'Adiciona el delimitador
            End If
        End If
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim ValidChars As Object
        ' Letters including ñ and accented vowels, digits, a few symbols, backspace, Enter, space
        ' and '*' are accepted; anything else is swallowed.
        ValidChars = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(CType(ValidChars, String), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            ' Moving focus away with Enter fires this box's Validated handler, which fetches the
            ' rate for the chosen currency.
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            ' The shared key is reset first, so a cancelled search leaves TextBox13 as it was.
            Campo_clave_tablas = 0
            Dim ds As New DataSet
            ds.Clear()
            ds.Dispose()

            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                ' Only the box and label change here; the rate is refreshed when focus leaves and
                ' TextBox13_Validated runs.
                Label9.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves to the Mostrar button; the key is not suppressed.
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up and Down walk a closed ring: branch, branch, code, code, description, description,
    ''' supplier, supplier, date, date, currency, rate and back to the first branch box. It is the
    ''' same order that Enter follows up to the rate box.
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
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion must run before the report because ControlOrdenCompras reads condiciones
        ' and orden from the fields. If validation fails neither runs and no report opens.
        If Validaciones() = True Then
            ArmarCondicion()
            ControlOrdenCompras()
        End If
    End Sub
    ''' <summary>
    ''' Shows the purchase order lines of the ranges (condiciones, the state of ComboBox3 included)
    ''' by product in the report currency.
    ''' </summary>
    Private Sub ControlOrdenCompras()
        ' A new viewer and report are created on each click, and the viewer is shown without
        ' blocking, so several reports can stay open at once.
        Ver = New VerInformes
        reporte = New Reportes.infMovimientoOrdenCompra
        ' The currency key comes from TextBox13.Tag and the rate from TxtMoneda1's text. The two
        ' dates are passed as well as condiciones, which already holds them as filters when
        ' CheckBox3 is clear.
        reporte.SetDataSource(informe.InfMovimientoOrdenCompra(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text, condiciones, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside an SQL string literal; A'B becomes
    ''' A''B, which the server reads back as A'B.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds condiciones from each Desde/Hasta pair: both filled gives BETWEEN, only Hasta gives
    ''' &lt;=, only Desde gives &gt;=, and neither adds nothing. For example, TextBox1 "3" with an
    ''' empty TextBox2 adds AND S.NUMSUCURSAL &gt;='3'. It then adds the order state filter and
    ''' picks the sort suffix.
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Reset on each call so clauses from the previous report do not pile up.
        condiciones = ""
        ' With CheckBox3 checked every range is skipped, but the state filter from ComboBox3 and
        ' the sort still apply.
        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL BETWEEN '" & EscaparComillas(TextBox1.Text.Trim) & "' AND '" & EscaparComillas(TextBox2.Text.Trim) & "'"
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL <='" & EscaparComillas(TextBox2.Text.Trim) & "'"
            End If
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL >='" & EscaparComillas(TextBox1.Text.Trim) & "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA BETWEEN '" & EscaparComillas(TextBox7.Text.Trim) & "' AND '" & EscaparComillas(TextBox8.Text.Trim) & "'"
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA <='" & EscaparComillas(TextBox8.Text.Trim) & "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA >='" & EscaparComillas(TextBox7.Text.Trim) & "'"
            End If
            ' The description range uses the product descriptions found for TextBox9 and
            ' TextBox10, read from their labels, not text the user typed.
            If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length <> 0 Then _
                condiciones = condiciones + " AND P.DESPRODUCTO >= '" & EscaparComillas(Label22.Text.Trim) & "' AND P.DESPRODUCTO <= '" & EscaparComillas(Label34.Text.Trim) & "'"
            If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length = 0 Then _
                condiciones = condiciones + " AND P.DESPRODUCTO >= '" & EscaparComillas(Label22.Text.Trim) & "' "
            If Label22.Text.Trim.Length = 0 And Label34.Text.Trim.Length <> 0 Then _
                condiciones = condiciones + " AND P.DESPRODUCTO <= '" & EscaparComillas(Label34.Text.Trim) & "'"

            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND PRO.NUMPROVEEDOR BETWEEN '" & EscaparComillas(TextBox3.Text.Trim) & "' AND '" & EscaparComillas(TextBox4.Text.Trim) & "'"
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND PRO.NUMPROVEEDOR <='" & EscaparComillas(TextBox4.Text.Trim) & "'"
            End If
            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND PRO.NUMPROVEEDOR >='" & EscaparComillas(TextBox3.Text.Trim) & "'"
            End If
            ' Date text goes into the query as Validaciones left it after its CDate round trip,
            ' and is converted by the server. TextBox16 is normally filled, since Limpiar and its
            ' Validated handler default it to today.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then _
                condiciones = condiciones + " AND OC.FECHAORDEN >= CAST('" & EscaparComillas(TextBox15.Text.Trim) & "' AS DATETIME) AND OC.FECHAORDEN <= CAST('" & EscaparComillas(TextBox16.Text.Trim) & "' AS DATETIME) "
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then _
                condiciones = condiciones + " AND OC.FECHAORDEN >= CAST('" & EscaparComillas(TextBox15.Text.Trim) & "' AS DATETIME) "
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then _
                condiciones = condiciones + " AND OC.FECHAORDEN <= CAST('" & EscaparComillas(TextBox16.Text.Trim) & "' AS DATETIME) "
        End If
        Dim estado As Long
        If ComboBox3.Text <> "TODOS" Then
            Select Case ComboBox3.Text
                Case "PENDIENTE"
                    estado = 0
                Case "AUTORIZADO"
                    estado = 2
                Case "RECHAZADO"
                    estado = 3
            End Select
            condiciones = condiciones + " AND OC.ESTADO = " & estado & " "
        End If
        ' Each choice begins with a comma, so orden is added after other sort columns rather than
        ' forming the whole order.
        Select Case ComboBox1.Text
            Case "NUMERO DE COMPROBANTE"
                orden = ",NUMORDENCOMPRAORDEN"
            Case "FECHA ORDEN DE COMPRA"
                orden = ",OC.FECHAORDEN"
            Case "CODIGO DE PROVEEDOR"
                orden = ",NUMPROVEEDORORDEN"
            Case "COSTO DE PRODUCTO"
                orden = ",COSTO "
            Case "CANTIDAD DE PRODUCTO"
                orden = ",CANTIDAD "
            Case "NINGUNO"
                orden = ""
        End Select
        ' DESC is added only to a real sort column, so a checked but disabled CheckBox1 has no
        ' effect with NINGUNO.
        If CheckBox1.Checked And orden <> "" Then
            orden = orden & " DESC "
        End If
    End Sub
    Private Sub CargarCombobox1()
        With Me.ComboBox1.Items
            .Add("NUMERO DE COMPROBANTE")
            .Add("FECHA ORDEN DE COMPRA")
            .Add("CODIGO DE PROVEEDOR")
            .Add("COSTO DE PRODUCTO")
            .Add("CANTIDAD DE PRODUCTO")
            .Add("NINGUNO")
        End With
        ' Index 5 is NINGUNO; setting it raises SelectedIndexChanged, which disables the
        ' descending check box.
        Me.ComboBox1.SelectedIndex = 5
    End Sub
    ''' <summary>
    ''' Checks the ranges in screen order and stops at the first problem, showing its message,
    ''' focusing the box concerned and returning False. True means every range is in order and both
    ''' a currency and a rate are present.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' When both values are numeric they compare as numbers, so 9 to 10 passes; as text,
            ' "9" would sort after "10" and be rejected.
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) = True Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                ' Otherwise the texts compare as strings, ignoring case under Option Compare Text,
                ' so "abc" to "ABD" passes.
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text) = True Then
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
        ' The description range is checked through the labels filled by the TextBox9 and TextBox10
        ' lookups.
        If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length <> 0 Then
            If IsNumeric(Label22.Text) And IsNumeric(Label34.Text) = True Then
                If Val(Label22.Text) > Val(Label34.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Label34.Focus()
                    Return False
                End If
            Else
                If Label22.Text > Label34.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Label34.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox3.Text) And IsNumeric(TextBox4.Text) = True Then
                If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If TextBox3.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If
        ' Each filled date is parsed with CDate and written back in the current culture's date
        ' form, so the text later sent to the query is normalised. A text that CDate cannot read
        ' fails with its own message.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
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
            ' The two dates are compared only after both have parsed, so a Hasta earlier than
            ' Desde is rejected.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        ' A currency and a rate are required even when every range is empty.
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Return False
        End If
        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If
        Return True
    End Function
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The typed branch number is looked up through descripcion_rango to fill Label18, and the
        ' text it returns is shown through Mensaje.
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Label22 filled here is the lower description bound used by ArmarCondicion, so changing
        ' the code in TextBox9 changes that range.
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label22, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' Likewise Label34 becomes the upper description bound.
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label34, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label2, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label6, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Normalises the Desde date and sends focus back here, with a warning, if a filled Hasta is
    ''' already earlier; an unreadable date shows a warning instead.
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
                Mensaje("Fecha no válida...")
                TextBox15.Focus()
            End Try
        End If
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    ' IsDate guards the Desde text, so an unreadable Desde does not throw here and
                    ' get reported as an invalid Hasta.
                    If IsDate(TextBox15.Text) AndAlso CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Fecha no válida...")
                TextBox16.Focus()
            End Try
        Else
            ' An empty Hasta is refilled with today, so the upper date bound is never left blank
            ' once the box loses focus.
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        ' The currency is first checked against the MONEDA table. A filled box then fetches its
        ' rate, and an emptied box falls back to the default currency and its rate.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox13, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox13.Text.Trim <> "" Then
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Dim SentMoneda As New DataSet
            ' Predeterminado is given PRIORIDAD and returns a data set whose table Table holds the
            ' currency columns bound below; the bound controls show its current row.
            SentMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings are removed first, because adding a second binding for the same
            ' property of a control throws.
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", SentMoneda, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", SentMoneda, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", SentMoneda, "Table.CODMONEDA"))
            ' The rate lookup needs TextBox13.Tag, so it runs only after the bindings have set it.
            MonedaCotizacion()
        Catch
        Finally
            ' Any failure above is swallowed; a currency box still empty afterwards is reported as
            ' a missing default.
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ' The rate is looked up for the selected currency key and the Hasta date in TextBox16.
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Venta from the current row into the box.
            ' Removing it at once keeps that value as plain text the user can edit without writing
            ' back to the data set.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Dim dfg As Decimal
            ' CDec throws when the box is empty or holds no number. That skips DecimalMoneda and
            ' shows the error box, followed by the missing-rate message from Finally.
            dfg = CDec(TxtMoneda1.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            ' Decimals are set only after a rate has been read successfully.
            DecimalMoneda()
        Catch x As Exception
            MsgBox("Error" & vbCrLf & x.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub DecimalMoneda()
        ' The rate box shows no decimals when DecimalPrincipal is false for the company, and the
        ' default number of places otherwise.
        If Not sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Separately, report amounts get no decimals when the chosen currency's DECIMALES column
        ' is "0", and the default otherwise; the result reaches the report through canDecimales.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox13.Tag), EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("PENDIENTE")
        ComboBox3.Items.Add("AUTORIZADO")
        ComboBox3.Items.Add("RECHAZADO")
        ComboBox3.Items.Add("TODOS")
        ComboBox3.SelectedIndex = 0
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Index 5 is NINGUNO, where a descending order has no column to apply to.
        If ComboBox1.SelectedIndex = 5 Then
            CheckBox1.Enabled = False
        Else
            CheckBox1.Enabled = True
        End If
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
