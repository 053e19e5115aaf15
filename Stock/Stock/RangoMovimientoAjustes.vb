' Builds and shows a stock adjustment movement report from ranges for branch number, product
' barcode and adjustment date, plus an adjustment kind, up to three sort columns and a currency.
' On load the form styles its controls, refills its combo boxes and restores window state and
' gradient colours from ElriVo.xml; closing writes them back. Refilling ComboBox7 fixes the report
' currency, its decimals and the quote in TxtMoneda1. Pressing '*' in a range box opens a search
' dialog whose pick lands in campo_clave_tablas. cmdMostrar runs Validaciones, ArmarCondicion and
' ArmarOrden before MovimientoAjustes, which reads the fields they fill.
Namespace stock
Partial Public Class RangoMovimientoAjustes
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = "" 'Almacena las condiciones para los movimientos de productos y saldos
    Dim orden As String = "" 'Almacena la orden del informe
    Dim existencia As Long = 0
    Dim costo As Long = 0 'almacna el costo 
    ''' <summary>
    ''' Key chosen in the last search dialog. buscar_tabla and buscar_producto reset it to 0 before
    ''' showing the dialog, so a cancelled search leaves 0 for the KeyPress handler that reads it
    ''' next.
    ''' </summary>
    Dim campo_clave_tablas As String
    ''' <summary>
    ''' Currency code looked up by ComboBox7_SelectedIndexChanged. DecimalMoneda, MonedaCotizacion
    ''' and the report call all read it, so it must be set before they run.
    ''' </summary>
    Dim moneda_informe As Long = 0
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' These defaults name both adjustment kinds. ArmarCondicion overwrites them only when
    ''' CheckBox3 is unchecked; with it checked they keep whatever the previous run left.
    ''' </summary>
    Dim ajusdes As String = "MENOS"
    Dim ajushas As String = "MAS"
    ''' <summary>
    ''' Decimals passed to the report: 0 when the chosen currency's DECIMALES column reads "0",
    ''' otherwise CANDECIMALESIMPORTE. DecimalMoneda sets it.
    ''' </summary>
    Dim canDecimales As Integer

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' May trigger twice - so it's not really all that efficient

        ' Update the color of the form. When you reset your background, the form
        ' automatically redraws.
        Me.Refresh()
        ' The names are kept for MovimientoAjustes_Closing, which writes them to the settings
        ' file. Configuraciones restores them with Funcion.AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient running from TopLeftColor in the
    ''' top-left corner to BottomRightColor in the bottom-right. Any exception while painting is
    ''' dropped, and the brush is disposed in Finally either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim pattern As System.Drawing.Brush
        Try
            pattern = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pattern, Me.ClientRectangle)

        Catch
        Finally
            If Not pattern Is Nothing Then
                pattern.Dispose()
            End If
        End Try

    End Sub

    Private Sub MovimientoAjustes_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is built from ClientRectangle, so it has to be repainted whenever the size
        ' changes, or the old one would stay stretched to the previous size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executable. Load throws if the file is missing, and nothing
    ''' here catches it. The configuration/Usuario element must exist.
    ''' </summary>
    Sub Configuraciones()
        ' Scans every add node under configuration/Usuario and reacts to three keys. Each add node
        ' must carry key and value attributes, since GetNamedItem is dereferenced without a check.
        Dim appAssembly As System.Reflection.Assembly
        appAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim cadena As String
        cadena = appAssembly.Location
        Dim rutaDirectorio As String
        rutaDirectorio = cadena
        rutaDirectorio = CType(System.IO.Path.GetDirectoryName(cadena), String)
        Dim fic As New System.IO.FileInfo(rutaDirectorio & "\ElriVo.xml")
        Dim xmldoc As New Xml.XmlDocument()
        xmldoc.Load(fic.FullName)
        For Each nodo As Xml.XmlNode In xmldoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoAjustes" Then
                    ' Only the exact text "1" maximizes the window; any other value, including
                    ' "0", gives a normal window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoAjustesColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoAjustesColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub MovimientoAjustes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Mirrors Configuraciones. It loads the same file, rewrites only the three keys that
        ' already exist and saves the whole document back. A key missing from the file is not
        ' added.
        Dim appAssembly As System.Reflection.Assembly
        appAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim cadena As String
        cadena = appAssembly.Location
        Dim rutaDirectorio As String
        rutaDirectorio = cadena
        rutaDirectorio = CType(System.IO.Path.GetDirectoryName(cadena), String)
        Dim fic As New System.IO.FileInfo(rutaDirectorio & "\ElriVo.xml")
        Dim xmldoc As New Xml.XmlDocument()
        xmldoc.Load(fic.FullName)
        For Each nodo As Xml.XmlNode In xmldoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoAjustes" Then
                    ' The state is stored as "1" or "0", the same values Configuraciones reads
                    ' back on the next load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoAjustesColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoAjustesColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmldoc.Save(fic.FullName)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, so controls nested inside a GroupBox or panel
    ''' are neither styled nor hooked to Salir. Each font size is the matching TAMANO value plus
    ''' 0.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim f As New Funcion.Funcion
        Dim tamanoLetra1 As Single = TAMANO1 + 0.25
        Dim tamanoLetra2 As Single = TAMANO2 + 0.25
        Dim tamanoLetra3 As Single = TAMANO3 + 0.25
        Dim tamanoLetra4 As Single = TAMANO4 + 0.25
        ' The control passed in, the form itself when called from Load, also gets the Escape
        ' handler, not just its children.
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each resultado As Control In elControl.Controls
            'Asigna eventos a los controles del formulario
            AddHandler resultado.KeyPress, AddressOf Salir

            ' Styling matches on the runtime type's short name. A subclass with a different name,
            ' such as a custom text box not named TxtConta, keeps its designer font and colour.
            If resultado.GetType.Name = "TextBox" Or resultado.GetType.Name = "RadioButton" Or resultado.GetType.Name = "TxtConta" Or resultado.GetType.Name = "ComboBox" Then
                resultado.Font = New Font("Microsoft Sans Serif", tamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                resultado.ForeColor = Color.FromArgb(f.ColorRed(CONCOLOR1), f.ColorGreen(CONCOLOR1), f.ColorBlue(CONCOLOR1))
            End If

            If resultado.GetType.Name = "Label" Or resultado.GetType.Name = "GroupBox" Then
                resultado.Font = New Font("Microsoft Sans Serif", tamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                resultado.ForeColor = Color.FromArgb(f.ColorRed(CONCOLOR2), f.ColorGreen(CONCOLOR2), f.ColorBlue(CONCOLOR2))
            End If
            If resultado.GetType.Name = "CheckBox" Then
                resultado.Font = New Font("Microsoft Sans Serif", tamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                resultado.ForeColor = Color.FromArgb(f.ColorRed(CONCOLOR4), f.ColorGreen(CONCOLOR4), f.ColorBlue(CONCOLOR4))
            End If
            If resultado.GetType.Name = "Button" Then
                resultado.Font = New Font("Microsoft Sans Serif", tamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                resultado.ForeColor = Color.FromArgb(f.ColorRed(CONCOLOR3), f.ColorGreen(CONCOLOR3), f.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Hooked by AsignarEventos to the form and its direct children, so Escape (character 27) typed
    ''' in any of them closes the form and so triggers MovimientoAjustes_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String) 'Despliega un mensaje 
        ' The text "0" is treated as "nothing to say". The Validated handlers pass helper results
        ' such as descripcion_rango straight in, and a "0" there shows no popup.
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label2.Text = "Tipo"
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        TextBox15.Text = Now.ToShortDateString
        TextBox16.Text = Now.ToShortDateString
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        ' Lists are cleared before the cargarcombobox calls refill them, so repeated Limpiar calls
        ' do not stack duplicate items.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        ComboBox7.Items.Clear()
        cargarcombobox1()
        cargarcombobox2()
        cargarcombobox3()
        cargarcombobox4()
        cargarcombobox7()
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        campo_clave_tablas = 0
        ' The list was just cleared, so moving to index 0 is a real change. It raises
        ' ComboBox7_SelectedIndexChanged, which sets moneda_informe, canDecimales and the quote
        ' for MONEDA1.
        ComboBox7.SelectedIndex = 0
        ComboBox4.SelectedIndex = 2
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tool tips. It also hides TxtMoneda1, whose text is still passed to the
    ''' report as the quote.
    ''' </summary>
    Sub texto()
        Label1.Text = "Sucursal Desde"
        Label13.Text = "Sucursal Hasta"
        Label4.Text = "Producto Desde"
        Label3.Text = "Producto Hasta"
        Label8.Text = "Fecha Desde"
        Label5.Text = "Fecha Hasta"
        Label9.Text = "Moneda"
        Label2.Text = "Tipo"
        Label14.Text = "Orden 1"
        Label15.Text = "Orden 2"
        Label16.Text = "Orden 3"
        CheckBox3.Text = "Todos"
        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"
        cmdLimpiar1.Text = Chr(34)
        cmdLimpiar2.Text = Chr(34)
        cmdLimpiar3.Text = Chr(34)
        TxtMoneda1.Visible = False
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' The three sort combos hold the same six names. ArmarOrden turns each into a column name,
    ''' with COSTO becoming COSTOULTIMO and the rest passing through unchanged.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("NROAJUSTE")
        ComboBox1.Items.Add("TIPOCOMPROBANTE")
        ComboBox1.Items.Add("FECHAAJUSTE")
        ComboBox1.Items.Add("CANTIDAD")
        ComboBox1.Items.Add("COSTO")
        ComboBox1.Items.Add("TOTALAJUSTE")

    End Sub
    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("NROAJUSTE")
        ComboBox2.Items.Add("TIPOCOMPROBANTE")
        ComboBox2.Items.Add("FECHAAJUSTE")
        ComboBox2.Items.Add("CANTIDAD")
        ComboBox2.Items.Add("COSTO")
        ComboBox2.Items.Add("TOTALAJUSTE")
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("NROAJUSTE")
        ComboBox3.Items.Add("TIPOCOMPROBANTE")
        ComboBox3.Items.Add("FECHAAJUSTE")
        ComboBox3.Items.Add("CANTIDAD")
        ComboBox3.Items.Add("COSTO")
        ComboBox3.Items.Add("TOTALAJUSTE")
    End Sub

    ''' <summary>
    ''' The positions matter. ArmarCondicion reads SelectedIndex: 0 filters TIPOAJUSTE = 0, 1
    ''' filters TIPOAJUSTE = 1, and 2 adds no filter.
    ''' </summary>
    Private Sub cargarcombobox4()
        ComboBox4.Items.Add("MENOS")
        ComboBox4.Items.Add("MAS")
        ComboBox4.Items.Add("TODOS")

    End Sub
    Private Sub cargarcombobox7()
        ' Index 0 is MONEDA1 and index 1 is MONEDA2. ComboBox7_SelectedIndexChanged maps the index
        ' back to the currency in that same order.
        ComboBox7.Items.Add(sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo))
        ComboBox7.Items.Add(sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA2, EmpCodigo))
    End Sub
    Private Sub RangoMovimientoAjustes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar must come after AsignarEventos and before texto. texto sets Label2 back to
        ' "Tipo" after Limpiar, and Configuraciones runs last, throwing if ElriVo.xml cannot be
        ' loaded.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        ' Hands the table and column names to the search dialog through the shared CodigoBus,
        ' NumCodigoBus, DescripcionBus and NombretablaBus values, then copies the chosen key into
        ' campo_clave_tablas. ordenbusqueda is accepted but not read.
        Dim busca As New BuscarCodigo
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        campo_clave_tablas = 0
        busca.Text = nombre_tabla
        busca.ShowDialog()
        If busca.DialogResult = DialogResult.OK Then
            Dim res As parametros = busca.ResultadoBusqueda
            campo_clave_tablas = res.CodBuscar
        End If

        busca.Dispose()
    End Sub
    Sub buscar_producto()
        Dim busca As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        ' The ISNULL calls keep the concatenated description from becoming NULL for products with
        ' no colour or size, which the left joins let through with NULL columns.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' The dialog lists only active products of the company.
        busca.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        busca.Text = "PRODUCTOS"
        busca.ShowDialog()
        If busca.DialogResult = DialogResult.OK Then
            Dim res As parametros = busca.ResultadoBusqueda
            campo_clave_tablas = res.CodBuscar
        End If

        busca.Dispose()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter (13) moves on to the next range box. The '*' key (42) opens the branch search
        ' instead of typing.
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' The binding must be cleared first, because Windows Forms refuses a second binding to
            ' the same Text property. Binding to NUMCODIGO of the returned set shows the branch
            ' number for the chosen key.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' A result of "0" from Descripcion_Tabla is treated as "no description", such as after
            ' a cancelled search with key 0, and the label is left blank.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            ' Swallows the '*' so it never reaches the text box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        ' Same flow as TextBox1_KeyPress, for the upper branch bound, with its description going
        ' to Label30.
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If

        ' '*' opens the product search. The chosen product's CODIGOBARRA is bound into the box, so
        ' the product range is filtered by barcode, not by product code.
        If KeyAscii = 42 Then

            Dim ds As New DataSet
            buscar_producto()
            TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If

        ' Same product lookup for the upper bound, with its description going to Label33.
        If KeyAscii = 42 Then

            Dim ds As New DataSet
            buscar_producto()
            TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim sPermitidos
        ' Allowed keys are '/', digits, backspace (8), Enter (13) and space (32). Any other key
        ' sets KeyAscii to 0 and is swallowed below.
        sPermitidos = "/" & "0123456789" & Chr(8) & Chr(13) & Chr(32)
        If InStr(sPermitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' KeyPress runs before the character is inserted, so the slash lands ahead of the
            ' digit. Typing 15032024 gives "15" then "15/0", and ends as "15/03/2024". The check
            ' uses the whole text length, not the caret position.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If

            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim sPermitidos
        sPermitidos = "/" & "0123456789" & Chr(8) & Chr(13) & Chr(32)
        If InStr(sPermitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Same date masking as TextBox15. Enter here jumps to cmdMostrar instead of another
            ' field.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/")
            End If

            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down cycle through the six range boxes in form order, wrapping from TextBox1 to
        ' TextBox16 and back.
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
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The order is required. ArmarCondicion and ArmarOrden rely on the date text Validaciones
        ' normalized, and MovimientoAjustes reads the condiciones, orden, ajusdes and ajushas
        ' fields they fill.
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            MovimientoAjustes()
        End If
    End Sub
    ''' <summary>
    ''' Shows the adjustment lines of the ranges (condiciones) in the currency of ComboBox7, in the
    ''' order that ArmarOrden built; ajusdes and ajushas name the kinds shown.
    ''' </summary>
    Public Sub MovimientoAjustes()
        ' A new viewer and report are created on each click, so each Mostrar opens its own
        ' maximized, non-modal window, with the group tree hidden.
        Ver = New VerInformes
        reporte = New Reportes.infMovimientoAjustes
        reporte.SetDataSource(informe.InfMovimientoAjustes(moneda_informe, ComboBox7.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text,
                                                           ajusdes, ajushas, condiciones, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        ' Criterion 2 cannot be cleared while criterion 3 is set. This keeps the chosen sort
        ' criteria contiguous for ArmarOrden.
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
    Private Sub ArmarCondicion()
        ' Rebuilt from scratch on each run. Every fragment starts with AND and ends with a space.
        ' Example: branch from "2" with no upper bound gives "AND S.NUMSUCURSAL >= '2' ".
        condiciones = ""

        If CheckBox3.Checked = False Then
            ' Each range gives both bounds, only the lower bound, only the upper bound, or nothing
            ' when both boxes are blank. All values go through EscaparSQL and are compared as
            ' quoted literals.
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & EscaparSQL(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparSQL(TextBox2.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & EscaparSQL(TextBox1.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & EscaparSQL(TextBox2.Text.Trim) & "' "
            End If

            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & EscaparSQL(TextBox7.Text.Trim) & "' AND P.CODIGOBARRA <= '" & EscaparSQL(TextBox8.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & EscaparSQL(TextBox7.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= '" & EscaparSQL(TextBox8.Text.Trim) & "' "
            End If

            ' Picks both the TIPOAJUSTE filter and the kind names handed to the report. A single
            ' kind repeats its name in both ajusdes and ajushas.
            Select Case ComboBox4.SelectedIndex
                Case 0
                    condiciones = condiciones & " AND A.TIPOAJUSTE = 0 "
                    ajusdes = "MENOS"
                    ajushas = "MENOS"
                Case 1
                    condiciones = condiciones & " AND A.TIPOAJUSTE = 1 "
                    ajusdes = "MAS"
                    ajushas = "MAS"
                Case 2
                    ajusdes = "MENOS"
                    ajushas = "MAS"
            End Select

            ' The date text is the one Validaciones wrote back through CDate. The server reads it
            ' through CAST(... AS DATETIME).
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND A.FECHAAJUSTE >= CAST('" & EscaparSQL(TextBox15.Text.Trim) & "' AS DATETIME) AND A.FECHAAJUSTE <= CAST('" & EscaparSQL(TextBox16.Text.Trim) & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND A.FECHAAJUSTE >= CAST('" & EscaparSQL(TextBox15.Text.Trim) & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND A.FECHAAJUSTE <= CAST('" & EscaparSQL(TextBox16.Text.Trim) & "' AS DATETIME) "
            End If
        End If

    End Sub
    'Duplica las comillas simples para usar el valor dentro de un literal SQL
    Private Function EscaparSQL(ByVal valor As String) As String
        ' Example: a'b becomes a''b, which SQL reads back as a'b inside the quotes.
        Return valor.Replace("'", "''")
    End Function
    Sub ArmarOrden()
        ' Produces only the column list, with no ORDER BY keyword. Example: FECHAAJUSTE with Asc
        ' unchecked, then COSTO with Asc checked, gives " FECHAAJUSTE DESC, COSTOULTIMO ".
        orden = ""
        Dim criterio1 As String
        Dim criterio2 As String
        Dim criterio3 As String

        'Si existe el primer criterio
        Select Case ComboBox1.SelectedItem
            Case "NROAJUSTE"
                criterio1 = "NROAJUSTE"
            Case "TIPOCOMPROBANTE"
                criterio1 = "TIPOCOMPROBANTE"
            Case "FECHAAJUSTE"
                criterio1 = "FECHAAJUSTE"
            Case "CANTIDAD"
                criterio1 = "CANTIDAD"
            Case "COSTO"
                criterio1 = "COSTOULTIMO"
            Case "TOTALAJUSTE"
                criterio1 = "TOTALAJUSTE"
        End Select

        'Si existe el segundo criterio
        Select Case ComboBox2.SelectedItem
            Case "NROAJUSTE"
                criterio2 = "NROAJUSTE"
            Case "TIPOCOMPROBANTE"
                criterio2 = "TIPOCOMPROBANTE"
            Case "FECHAAJUSTE"
                criterio2 = "FECHAAJUSTE"
            Case "CANTIDAD"
                criterio2 = "CANTIDAD"
            Case "COSTO"
                criterio2 = "COSTOULTIMO"
            Case "TOTALAJUSTE"
                criterio2 = "TOTALAJUSTE"
        End Select

        'Si existe el tercer criterio
        Select Case ComboBox3.SelectedItem
            Case "NROAJUSTE"
                criterio3 = "NROAJUSTE"
            Case "TIPOCOMPROBANTE"
                criterio3 = "TIPOCOMPROBANTE"
            Case "FECHAAJUSTE"
                criterio3 = "FECHAAJUSTE"
            Case "CANTIDAD"
                criterio3 = "CANTIDAD"
            Case "COSTO"
                criterio3 = "COSTOULTIMO"
            Case "TOTALAJUSTE"
                criterio3 = "TOTALAJUSTE"
        End Select

        ' When criterion 1 is empty, orden stays "" even if criteria 2 or 3 are set. The combo
        ' handlers normally stop 2 or 3 from being chosen first.
        If Trim(criterio1).Length = 0 Then

        Else

            If Trim(criterio1).Length <> 0 Then

                orden = orden & " " & criterio1 & ""
                ' An unchecked Asc box appends DESC to the column just added. Checked leaves the
                ' database's default ascending order.
                If CheckBox4.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If
            If Trim(criterio2).Length <> 0 Then
                orden = orden & ", " & criterio2 & " "
                If CheckBox5.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If
            If Trim(criterio3).Length <> 0 Then
                orden = orden & ", " & criterio3 & " "
                If CheckBox6.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If
        End If
    End Sub
    Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Branch bounds are compared as numbers when both are numeric; product bounds are
            ' compared as strings.
            If IIf(IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text), Val(TextBox1.Text) > Val(TextBox2.Text), TextBox1.Text > TextBox2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            ' The barcodes are compared as text, so a from of "10" passes against a to of "9" even
            ' though 10 is greater.
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then 'Se ingreso un rango de fechas
            If TextBox15.Text.Trim <> "" Then 'Y la fecha desde no esta vacia
                Try
                    ' Writes the parsed date back into the box, so later steps read the normalized
                    ' text. Text CDate cannot parse jumps to the Catch.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Validaciones = False
                    Exit Function
                Finally
                End Try
            End If
            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Validaciones = False
                    Exit Function
                End Try
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then 'Se ingreso un rango de fecha,  #verifico el rango de fecha
                ' Equal dates pass. Only a to date earlier than the from date is rejected.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
        End If
        Validaciones = True
    End Function


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The result of each helper goes straight to Mensaje, which ignores "0". Both bounds are
        ' rechecked as a pair whenever either one changes.
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The product lookup passes a condition on PRODUCTOACTIVO as part of the key column
        ' argument, so the description comes from active products matched by barcode.
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        ' Normalizes the date and checks it against TextBox16 on leaving the box. IsDate guards
        ' the comparison, so an unparsable to date is left for its own handler and does not raise
        ' here.
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CStr(CDate(TextBox15.Text))
                If TextBox16.Text.Trim.Length <> 0 Then
                    If IsDate(TextBox16.Text) AndAlso CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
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
                ' Same as TextBox15_Validated, seen from the upper bound. A from date later than
                ' this date shows a message and returns focus here.
                TextBox16.Text = CStr(CDate(TextBox16.Text))
                If TextBox15.Text.Trim.Length <> 0 Then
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

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Choosing criterion 2 before criterion 1 clears and refills ComboBox2, which drops its
        ' selection. Choosing the same column as criterion 1 resets the selection, and that
        ' re-raises this handler with empty text, which then stops.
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
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox2.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar por el Criterio 1, 2,...")
            ComboBox3.Items.Clear()
            cargarcombobox3()
            ComboBox2.Focus()
            Exit Sub
        End If
        ' Criterion 3 needs criterion 2 and must differ from both earlier criteria, so ArmarOrden
        ' never receives a gap or a repeated column.
        If ComboBox3.Text = ComboBox1.Text Or ComboBox3.Text = ComboBox2.Text Then
            ComboBox3.SelectedIndex = -1
        End If
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Index -1, such as while the list is being cleared, matches no case and leaves
        ' moneda_informe unchanged. DecimalMoneda and MonedaCotizacion then use the current value.
        Select Case ComboBox7.SelectedIndex
            Case 0
                moneda_informe = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
            Case 1
                moneda_informe = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA2, EmpCodigo)
        End Select
        DecimalMoneda()
        MonedaCotizacion()
    End Sub
    Private Sub DecimalMoneda()
        ' Two separate settings. The hidden quote box's decimals follow the company setting from
        ' DecimalPrincipal, while canDecimales follows the chosen currency's DECIMALES column.
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda_informe, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim codmonedaprecios As New DataSet
            ' The quote is fetched for the date in TextBox16. Changing that date later does not
            ' refetch it; only a new currency selection does.
            codmonedaprecios = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda_informe, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Venta of the set's current row into Text.
            ' Clearing it right away keeps the copied value but drops the link to the DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", codmonedaprecios, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The check runs in Finally, so an empty quote is reported after a failed lookup as
            ' well as after a lookup that found no row.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
End Class
End Namespace
