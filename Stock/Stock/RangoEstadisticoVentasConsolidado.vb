' Collects the filter criteria for a consolidated sales statistics report and then opens that
' report. The user fills Desde/Hasta pairs for branch, product barcode, family, line, rubro and
' movement date, and picks a product state, a currency with its quotation, and either quantity
' (Cantidad) or profit (Utilidad). Mostrar runs Validaciones, then ArmarCondicion or
' ArmarCondicion2 to rebuild the shared SQL fragments condicionesVenta and condicionesDevolucion,
' then MesesAfectados to set fechadesde and fechahasta, and finally EstadisticoVentasConsolidado,
' which reads those fields to choose a Crystal Reports document and its data. The '*' lookups
' return the picked record through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. Window state and gradient colours are read from ElriVo.xml on
' Load and written back on closing. Option Compare Text makes every =, < and > between strings in
' this file ignore case.
Option Compare Text

Namespace stock
Partial Public Class RangoEstadisticoVentasConsolidado
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    ''' <summary>
    ''' Filter fragment for the sales query, built as a chain of " AND ..." clauses. ArmarCondicion
    ''' or ArmarCondicion2 resets it to empty on each Mostrar before appending, so criteria from an
    ''' earlier report never carry over.
    ''' </summary>
    Dim condicionesVenta As String = ""
    ''' <summary>
    ''' Companion fragment for returns. ArmarCondicion fills it with the same text as
    ''' condicionesVenta. ArmarCondicion2 uses the aliases FA and RU and the column
    ''' D.FECHADEVOLUCION for family, rubro and date. Only the Utilidad data call receives it.
    ''' </summary>
    Dim condicionesDevolucion As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    ''' <summary>
    ''' On every Mostrar, MesesAfectados assigns both fields before EstadisticoVentasConsolidado
    ''' reads them, so these initial strings do not reach a report through that path.
    ''' </summary>
    Dim fechadesde As String = "01/01/"
    Dim fechahasta As String = "31/12/"
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Holds colour names recorded by ColorChanged; the Closing handler writes them into ElriVo.xml
    ''' under the two colour keys.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Decimal count passed to the Utilidad report. DecimalMoneda sets it to 0 when the currency's
    ''' DECIMALES is 0 and to CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Private canDecimales As Integer
    Private decimales As Integer
    Private detallado As Long

    ''' <summary>
    ''' InitializeComponent must run before any handler here, because every method reaches designer
    ''' controls such as TextBox1, ComboBox3 and WinPopup1.
    ''' </summary>
    Public Sub New()
        'Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Handles both colour pickers. Refresh triggers OnPaintBackground, which repaints the gradient
    ''' with the new colour, and the two names are stored so that closing the form can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the normal background fill with a diagonal gradient that runs from TopLeftColor to
    ''' BottomRightColor across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, for example
            ' while the form is minimised. The empty Catch then skips the fill instead of failing
            ' the paint.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing when the constructor threw, so Dispose is called only on a brush
            ' that was actually created.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resizing changes ClientRectangle, so a full repaint is forced and the gradient is recomputed
    ''' for the new size instead of only the newly exposed strip being painted.
    ''' </summary>
    Private Sub RangoEstadisticoComprasCantidad_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the window state and gradient colours from ElriVo.xml beside the executing assembly.
    ''' The file and its configuration/Usuario element must exist, because nothing here catches the
    ''' error and this runs from Load.
    ''' </summary>
    Sub Configuraciones()
        Dim objXMLDoc As System.Xml.XmlDocument
        Dim objXmlNode As System.Xml.XmlNode
        Dim strApplicationPath As String
        Dim objFile As IO.FileInfo
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strNombre As String = asm.Location
        strApplicationPath = strNombre
        ' The XML file is looked up in the folder of the executing assembly, not in the current
        ' working directory.
        strApplicationPath = System.IO.Path.GetDirectoryName(strNombre)
        objFile = New System.IO.FileInfo(strApplicationPath & "\ElriVo.xml")
        objXMLDoc = New System.Xml.XmlDocument
        objXMLDoc.Load(objFile.FullName)
        ' Walks the child nodes of configuration/Usuario. Nodes that are not named "add" are
        ' skipped below, and keys this form does not know are ignored.
        For Each objXmlNode In objXMLDoc("configuration")("Usuario")

            If (objXmlNode.Name = "add") Then
                ' Key matching ignores case under Option Compare Text. A node without a key or
                ' value attribute would make GetNamedItem return Nothing and the .Value access
                ' throw.
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidad" Then
                    ' Only the value "1" maximises the form; "0" or any other value gives the
                    ' Normal state.
                    If objXmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidadColor1" Then
                    ' Color.FromName turns the stored name back into a colour. Changing the picker
                    ' fires ColorChanged, which repaints and updates Color1 and Color2.
                    TopLeftColor.Color = Color.FromName(objXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidadColor2" Then
                    BottomRightColor.Color = Color.FromName(objXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Reloads ElriVo.xml and rewrites the value of the three keys this form owns. Keys missing
    ''' from the file are not created, and all other nodes are saved exactly as they were loaded.
    ''' </summary>
    Private Sub RangoEstadisticoComprasCantidad_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objXMLDoc As System.Xml.XmlDocument
        Dim objXmlNode As System.Xml.XmlNode
        Dim strApplicationPath As String
        Dim objFile As IO.FileInfo
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strNombre As String = asm.Location
        strApplicationPath = strNombre
        strApplicationPath = System.IO.Path.GetDirectoryName(strNombre)
        objFile = New System.IO.FileInfo(strApplicationPath & "\ElriVo.xml")
        objXMLDoc = New System.Xml.XmlDocument
        objXMLDoc.Load(objFile.FullName)
        For Each objXmlNode In objXMLDoc("configuration")("Usuario")
            If (objXmlNode.Name = "add") Then
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidad" Then
                    ' A minimised form is saved as "0", so it reopens in the Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        objXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidadColor1" Then
                    objXmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidadColor2" Then
                    objXmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document back to the same path; an exception here propagates out of the
        ' Closing handler.
        objXMLDoc.Save(objFile.FullName)
    End Sub


    ''' <summary>
    ''' Styles each child of elControl by its runtime type name and hooks Salir to it. The loop
    ''' covers only the direct children of the given control and does not descend into containers.
    ''' Load calls it once with the form itself; a second call would attach Salir a second time.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncionesCriptografia As New Funcion.Funcion
        ' Each configured size is raised by a quarter point. For example, a TAMANO1 of 8 gives
        ' 8.25.
        Dim FontSize1 As Single = CType(CDbl(TAMANO1) + 0.25, Single)
        Dim FontSize2 As Single = CType(CDbl(TAMANO2) + 0.25, Single)
        Dim FontSize3 As Single = CType(CDbl(TAMANO3) + 0.25, Single)
        Dim FontSize4 As Single = CType(CDbl(TAMANO4) + 0.25, Single)

        For Each c As Control In elControl.Controls
            ' The match is on the exact class name, so a subclass with a different name is not
            ' styled. TxtConta is matched the same way.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", FontSize1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each channel is converted with CType to Byte, so a channel value outside 0 to
                ' 255 raises an overflow exception during Load.
                c.ForeColor = Color.FromArgb(CType(sentFuncionesCriptografia.ColorRed(CONCOLOR1), Byte), CType(sentFuncionesCriptografia.ColorGreen(CONCOLOR1), Byte), CType(sentFuncionesCriptografia.ColorBlue(CONCOLOR1), Byte))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", FontSize2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(sentFuncionesCriptografia.ColorRed(CONCOLOR2), Byte), CType(sentFuncionesCriptografia.ColorGreen(CONCOLOR2), Byte), CType(sentFuncionesCriptografia.ColorBlue(CONCOLOR2), Byte))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", FontSize1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(sentFuncionesCriptografia.ColorRed(CONCOLOR4), Byte), CType(sentFuncionesCriptografia.ColorGreen(CONCOLOR4), Byte), CType(sentFuncionesCriptografia.ColorBlue(CONCOLOR4), Byte))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", FontSize3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(sentFuncionesCriptografia.ColorRed(CONCOLOR3), Byte), CType(sentFuncionesCriptografia.ColorGreen(CONCOLOR3), Byte), CType(sentFuncionesCriptografia.ColorBlue(CONCOLOR3), Byte))
            End If
            ' ComboBox is also matched in the first block. Because this block runs later, a
            ' ComboBox ends up with FontSize3 and CONCOLOR3 rather than FontSize1 and CONCOLOR1.
            If c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", FontSize3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(sentFuncionesCriptografia.ColorRed(CONCOLOR3), Byte), CType(sentFuncionesCriptografia.ColorGreen(CONCOLOR3), Byte), CType(sentFuncionesCriptografia.ColorBlue(CONCOLOR3), Byte))
            End If
            ' This handler runs in addition to the control's own KeyPress handler, so Escape
            ' closes the form from any hooked control.
            AddHandler c.KeyPress, AddressOf Me.Salir
        Next
    End Sub

    ''' <summary>
    ''' Character code 27 is Escape; every other key passes through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 27 Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The text "0" means there is nothing to show. The Validated handlers pass the result of
    ''' descripcion_rango straight in, so only non-"0" results configure WinPopup1 with the ElriVo
    ''' title and the message.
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
    ''' Resets every criterion and reloads the product-state list and the default currency. The
    ''' Hasta date is set to today before MonedaPredeterminada runs, because the quotation lookup
    ''' reads that date.
    ''' </summary>
    Sub Limpiar()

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
        TextBox17.Text = ""
        ' A Tag of 0 means no currency is chosen until MonedaPredeterminada binds the default
        ' currency's code into it.
        TextBox17.Tag = 0
        TxtMoneda1.Text = ""
        Label3.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label23.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        ' Must come before MonedaPredeterminada, because MonedaCotizacion passes TextBox16.Text as
        ' the quotation date.
        TextBox16.Text = Now.ToShortDateString
        ComboBox3.Items.Clear()
        cargarcombobox3()
        ComboBox3.SelectedIndex = 0
        Campo_clave_tablas = 0
        TextBox1.Focus()

        MonedaPredeterminada()
    End Sub

    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label2.Text = "Desde Codigo"
        Label13.Text = "Hasta Codigo"
        Label4.Text = "Desde Familia"
        Label28.Text = "Hasta Familia"
        Label5.Text = "Desde Linea"
        Label29.Text = "Hasta Linea"
        Label26.Text = "Desde Rubro"
        Label30.Text = "Hasta Rubro"
        Label8.Text = "Desde Fecha Mov."
        Label32.Text = "Hasta Fecha Mov."
        Label33.Text = "Moneda"
        Label9.Text = "Cotizacion"
        CheckBox3.Text = "&TODOS"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Loads the quotation for the currency code in TextBox17.Tag on the date in TextBox16 and
    ''' copies Cotizacion1Venta into TxtMoneda1. The binding is added and cleared right away, so the
    ''' value is copied once and the box is then left unbound and editable.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox17.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            ' The conversion throws on empty or non-numeric text, so a missing quotation goes to
            ' the Catch, shows a message box and skips TextoSQL and DecimalMoneda.
            Dim x As Decimal = CType(TxtMoneda1.Text, Decimal)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            DecimalMoneda()

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Finally runs on success and on failure alike. An empty text means no quotation row
            ' was bound for the date, and the popup asks the user to enter one.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Binds the default currency, as returned by Predeterminado with PRIORIDAD passed as its last
    ''' argument, to Label3 (description), TextBox17.Text (number) and TextBox17.Tag (code). It then
    ''' loads that currency's quotation. These bindings stay in place, unlike the one in
    ''' MonedaCotizacion.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are cleared first, because adding a second binding to the same
            ' property makes WinForms throw ArgumentException.
            TextBox17.DataBindings.Clear()
            Label3.DataBindings.Clear()
            Label3.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.DESMONEDA"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
            MonedaCotizacion()

        Catch
        Finally
            If TextBox17.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads MONEDA.DECIMALES for the currency number in TextBox17. Only a zero result is kept as
    ''' is; any other value, for example 3, sets canDecimales to CANDECIMALESIMPORTE rather than to
    ''' 3.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True)

        If decimales = 0 Then
            canDecimales = 0
            Exit Sub
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub
    Private Sub cargarcombobox3()
        Dim consulta_sql As String
        Dim ua As DataRow
        Dim CONTADOR_REGISTRO As Long
        Dim bd As New BD.ABD
        Dim cn As SqlClient.SqlConnection
        Dim cms As New SqlClient.SqlCommand
        ComboBox3.Items.Add("TODOS")

        cn = bd.Abrir()
        consulta_sql = ""
        consulta_sql = "SELECT CODESTADOPRODUCTO AS CODIGO, DESESTADOPRODUCTO AS ESTADO FROM ESTADOPRODUCTO  WHERE CODEMPRESA = @CODEMPRESA "
        Try
            cms = New SqlClient.SqlCommand(consulta_sql, cn)
            ' The company code is sent as a parameter, not joined into the SQL text.
            cms.Parameters.AddWithValue("@CODEMPRESA", EmpCodigo)
            Dim dr As SqlClient.SqlDataReader
            dr = cms.ExecuteReader
            Try
                CONTADOR_REGISTRO = 0
                Do While dr.Read
                    ' Only the description is stored. ArmarCondicion later maps the selected text
                    ' back to a code with Validar_Tabla, so two states with the same description
                    ' for one company cannot be told apart.
                    ComboBox3.Items.Add(dr.Item("ESTADO"))
                    CONTADOR_REGISTRO = CONTADOR_REGISTRO + 1
                Loop
            Catch
            Finally
                ' The reader and the connection are closed here whether reading succeeded or not.
                dr.Close()
                cn.Close()
                bd.Cerrar(cn)
            End Try
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The order is: style and hook controls, reset criteria and load the default currency and
    ''' quotation, set captions, then apply the saved window state and colours. Cantidad is selected
    ''' so that Mostrar produces the quantity report unless Utilidad is chosen.
    ''' </summary>
    Private Sub RangoEstadisticoComprasCantidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Cantidad.Checked = True
    End Sub
    ''' <summary>
    ''' Opens BuscarCodigo modally after setting the shared search descriptors CodigoBus,
    ''' NumCodigoBus, DescripcionBus and NombretablaBus. Campo_clave_tablas is reset to 0 first and
    ''' stays 0 unless the dialog closes with OK, so 0 means nothing was picked.
    ''' </summary>
    Sub buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim fdep As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        fdep.Text = nombre_tabla
        fdep.ShowDialog()
        If fdep.DialogResult = DialogResult.OK Then
            Dim result As parametros
            result = fdep.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        fdep.Dispose()
    End Sub
    ''' <summary>
    ''' Works the same way as buscar: it sets the same shared descriptors and stores the picked
    ''' CodBuscar in Campo_clave_tablas only when the dialog returns OK.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal where As String = "", Optional ByVal ordenbusqueda As Long = 0)
        Dim fdep As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        fdep.Text = nombre_tabla
        fdep.ShowDialog()
        If fdep.DialogResult = DialogResult.OK Then
            Dim result As parametros
            result = fdep.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        fdep.Dispose()
    End Sub
    ''' <summary>
    ''' Enter (13) moves to Hasta Sucursal. '*' (42) opens the SUCURSAL lookup, and a non-zero key
    ''' fills the code into Tag, the number into Text and the description into Label6. Setting car
    ''' to 0 marks the key as handled, so the asterisk is not typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox2.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means the lookup was cancelled, so the current entry is kept.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same pattern for Hasta Sucursal, with the description shown in Label7.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox3.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Product lookup. The value placed in Text is CODIGOBARRA, the column ArmarCondicion filters
    ''' on, while Tag receives CODPRODUCTO.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox4.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Productos", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Hasta product, with the same CODIGOBARRA number in Text and the description in Label11.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox7.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Productos", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Family lookup. NUMFAMILIA goes into Text and is compared as a quoted string in both
    ''' condition builders.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox8.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Familia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Hasta family; its description goes to Label20.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox9.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Familia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Line lookup. The NUMLINEA placed here is later converted with CInt, so it must be numeric
    ''' text for Mostrar to succeed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox10.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Hasta line; its description goes to Label22.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox11.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Rubro lookup. NUMRUBRO is cast to INT in SQL and converted with CInt in the condition
    ''' builders.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox12.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Hasta rubro; its description goes to Label27. Enter moves on to the Desde date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then TextBox15.Focus()

        If car = 42 Then
            buscar_tabla_ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Only digits, '/', backspace (8), Enter (13), space and '*' are accepted. InStr returns 0 for
    ''' any other character, which sets car to 0 and marks the key as handled.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        Dim ok As Object
        ok = CObj("/0123456789" & Chr(8) & Chr(13) & " *")
        If InStr(ok, Chr(car), CompareMethod.Text) = 0 Then car = 0
        ' The slash is appended before the keystroke is applied, so typing past two or five
        ' characters adds the day and month separators. Backspace, Enter, a typed slash and
        ' discarded keys are exempt.
        If car >= 48 And car <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
            TextBox15.AppendText("/")
        End If
        If car = 13 Then TextBox16.Focus()
        ' '*' replaces the text with today's short date.
        If car = 42 Then TextBox15.Text = Now.ToShortDateString
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same filter and automatic slash as the Desde date. Enter moves on to the currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        Dim ok As Object
        ok = CObj("/0123456789" & Chr(8) & Chr(13) & " *")
        If InStr(ok, Chr(car), CompareMethod.Text) = 0 Then car = 0
        If car >= 48 And car <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
            TextBox16.AppendText("/")
        End If
        If car = 42 Then TextBox16.Text = Now.ToShortDateString
        If car = 13 Then TextBox17.Focus()
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down move focus around a ring: TextBox1 through TextBox12, the two dates, TextBox17,
    ''' TxtMoneda1, and back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox8.Focus()
            Case Keys.Down : TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox10.Focus()
            Case Keys.Down : TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus()
            Case Keys.Down : TextBox15.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The Desde date sits between Hasta rubro and the Hasta date in the ring.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox12.Focus()
            Case Keys.Down : TextBox16.Focus()
        End Select

    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox15.Focus()
            Case Keys.Down : TextBox17.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Resets the criteria as on Load, including reloading the product states and the default
    ''' currency with its quotation.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Validaciones runs first because it also rewrites the date boxes into a normalised form that
    ''' the condition builders then quote. MesesAfectados must run before the report because
    ''' EstadisticoVentasConsolidado reads fechadesde and fechahasta.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ' The profit report uses ArmarCondicion2, whose fragments use the aliases LI, FA and
            ' RU and filter returns on D.FECHADEVOLUCION. The quantity report uses ArmarCondicion.
            If Utilidad.Checked Then
                ArmarCondicion2()
            Else
                ArmarCondicion()
            End If
            MesesAfectados()
            EstadisticoVentasConsolidado()
        End If
    End Sub
    ''' <summary>
    ''' Chooses a Crystal report class from the selected mode and from which ranges are fully
    ''' filled, loads its data through SentInformes using the schema file DsBalance.xsd, and shows
    ''' it in a new VerInformes window.
    ''' </summary>
    Sub EstadisticoVentasConsolidado()
        Dim mireporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim rutadsinf As String
        Dim fun As New Funcion.Sistema
        Dim sentInformes As New SentInformes.Informes
        Dim verinf As New VerInformes
        ' When the application folder ends in "bin", the last four characters ("\bin") are
        ' removed, so ...\bin becomes ... and the schema is read from the parent folder.
        rutadsinf = fun.AppPath(False)
        If rutadsinf.EndsWith("bin") Then
            rutadsinf = rutadsinf.Substring(0, rutadsinf.Length - 4)
        End If
        rutadsinf = rutadsinf & "\DsBalance.xsd"

        Dim detalle As Boolean
        If Cantidad.Checked = True Then
            ' Grouping by line needs both Desde and Hasta line, and grouping by rubro needs both
            ' rubro bounds. A one-sided range filters the data but does not choose a grouped
            ' layout.
            Dim seccionarlinea As Boolean = TextBox9.Text.Trim <> "" And TextBox10.Text.Trim <> ""
            Dim seccionarrubro As Boolean = TextBox11.Text.Trim <> "" And TextBox12.Text.Trim <> ""
            ' Both filled gives infEstadisticosconsolidadoma, only line gives the layout with
            ' line, only rubro gives the layout with rubro, and neither gives the layout without
            ' detail.
            If seccionarlinea And seccionarrubro Then
                mireporte = New infEstadisticosconsolidadoma()
            ElseIf seccionarlinea Then
                mireporte = New infEstadisticoventasconsolidadoconlinea()
            ElseIf seccionarrubro Then
                mireporte = New infEstadisticoventasconrubro()
            Else
                mireporte = New infEstadisticoventasconsolidadosindetalle
            End If
            ' The quantity data call receives the branch, product, family, line and rubro values
            ' with their labels, the derived date range, the grouping flags, condicionesVenta and
            ' orden. It does not receive condicionesDevolucion.
            mireporte.SetDataSource(sentInformes.InfEstadisticoVentasCantidadC(rutadsinf, EmpCodigo, EmpDescripcion, TextBox1.Text, Label6.Text, TextBox2.Text, Label7.Text, TextBox3.Text, Label10.Text, TextBox4.Text, Label11.Text, TextBox7.Text, Label19.Text, TextBox8.Text, Label20.Text, TextBox9.Text, Label21.Text, TextBox10.Text, Label22.Text, TextBox11.Text, Label25.Text, TextBox12.Text, Label27.Text, fechadesde, fechahasta, seccionarlinea, seccionarrubro, condicionesVenta, orden))

        ElseIf Utilidad.Checked Then
            ' The same grouping rule applies to the profit report. Here both ranges filled selects
            ' infEstadisticoventasconsolidadoUtilidad2.
            Dim seccionarlinea As Boolean = TextBox9.Text.Trim <> "" And TextBox10.Text.Trim <> ""
            Dim seccionarrubro As Boolean = TextBox11.Text.Trim <> "" And TextBox12.Text.Trim <> ""
            If seccionarlinea And seccionarrubro Then
                mireporte = New infEstadisticoventasconsolidadoUtilidad2()
                detalle = True
            ElseIf seccionarlinea Then
                mireporte = New infEstadisticoventasconsolidadoconlinea()
                detalle = True
            ElseIf seccionarrubro Then
                mireporte = New infEstadisticoventasconrubro()
                detalle = True
            Else
                mireporte = New infEstadisticoventasconsolidadoUtilidadsindet
                detalle = False
            End If
            ' CDbl on TxtMoneda1.Text throws when the quotation box is empty or non-numeric, so
            ' the profit report requires a loaded quotation. Both returns and sales fragments are
            ' passed on.
            mireporte.SetDataSource(sentInformes.InfEstadisticoVentasUtilidad(rutadsinf, EmpCodigo, EmpDescripcion, fechadesde, fechahasta, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, TextBox12.Text, moneda_informe, TxtMoneda1.Text, CDbl(TxtMoneda1.Text), Label6.Text, Label7.Text, Label19.Text, Label20.Text, Label21.Text, Label22.Text, Label25.Text, Label27.Text, Label10.Text, Label11.Text, canDecimales, seccionarlinea, seccionarrubro, condicionesVenta, condicionesDevolucion))
        End If
        ' Hides the group tree panel so the report page uses the full viewer width.
        verinf.MyCrystalReportViewer1.DisplayGroupTree = False
        verinf.MyCrystalReportViewer1.ReportSource = mireporte
        verinf.WindowState = FormWindowState.Maximized
        ' Show is non-modal, so the filter form stays usable and each Mostrar opens another viewer
        ' window.
        verinf.Show()
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; "a'b" becomes
    ''' "a''b". Nothing returns an empty string.
    ''' </summary>
    Private Function EscaparSQL(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' For each Desde/Hasta pair: both filled gives BETWEEN (inclusive), only Hasta gives &lt;=,
    ''' only Desde gives &gt;=, and neither adds nothing. With CheckBox3 checked, every range is
    ''' skipped and only the product-state filter can apply. The returns fragment is identical and
    ''' also filters on V.FECHAVENTA.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesVenta = ""
        condicionesDevolucion = ""
        Dim dblRevision As Long
        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length > 0 Then
                ' Branch, barcode and family are compared as quoted strings, so the database
                ' collation decides the order; as text, '10' sorts before '9'.
                condicionesVenta = condicionesVenta + " AND S.NUMSUCURSAL BETWEEN '" & EscaparSQL(TextBox1.Text) & "' AND '" & EscaparSQL(TextBox2.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND S.NUMSUCURSAL BETWEEN '" & EscaparSQL(TextBox1.Text) & "' AND '" & EscaparSQL(TextBox2.Text) & "'"
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length > 0 Then
                condicionesVenta = condicionesVenta + " AND S.NUMSUCURSAL <='" & EscaparSQL(TextBox2.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND S.NUMSUCURSAL <='" & EscaparSQL(TextBox2.Text) & "'"
            End If
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length = 0 Then
                condicionesVenta = condicionesVenta + " AND S.NUMSUCURSAL >='" & EscaparSQL(TextBox1.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND S.NUMSUCURSAL >='" & EscaparSQL(TextBox1.Text) & "'"
            End If

            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length > 0 Then
                condicionesVenta = condicionesVenta + " AND P.CODIGOBARRA BETWEEN '" & EscaparSQL(TextBox3.Text) & "' AND '" & EscaparSQL(TextBox4.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND P.CODIGOBARRA BETWEEN '" & EscaparSQL(TextBox3.Text) & "' AND '" & EscaparSQL(TextBox4.Text) & "'"
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length > 0 Then
                condicionesVenta = condicionesVenta + " AND P.CODIGOBARRA <='" & EscaparSQL(TextBox4.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND P.CODIGOBARRA <='" & EscaparSQL(TextBox4.Text) & "'"
            End If
            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length = 0 Then
                condicionesVenta = condicionesVenta + " AND P.CODIGOBARRA >='" & EscaparSQL(TextBox3.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND P.CODIGOBARRA >='" & EscaparSQL(TextBox3.Text) & "'"
            End If

            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then
                condicionesVenta = condicionesVenta + " AND F.NUMFAMILIA BETWEEN '" & EscaparSQL(TextBox7.Text) & "' AND '" & EscaparSQL(TextBox8.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND F.NUMFAMILIA BETWEEN '" & EscaparSQL(TextBox7.Text) & "' AND '" & EscaparSQL(TextBox8.Text) & "'"
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length > 0 Then
                condicionesVenta = condicionesVenta + " AND F.NUMFAMILIA <='" & EscaparSQL(TextBox8.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND F.NUMFAMILIA <='" & EscaparSQL(TextBox8.Text) & "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length = 0 Then
                condicionesVenta = condicionesVenta + " AND F.NUMFAMILIA >='" & EscaparSQL(TextBox7.Text) & "'"
                condicionesDevolucion = condicionesDevolucion + " AND F.NUMFAMILIA >='" & EscaparSQL(TextBox7.Text) & "'"
            End If

            If TextBox9.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length > 0 Then
                ' Line and rubro are compared numerically on both sides: the column is cast to INT
                ' and the box text goes through CInt, which throws InvalidCastException for text
                ' such as "A1". That exception is not caught here.
                condicionesVenta += " AND CAST(L.NUMLINEA AS INT) BETWEEN " & CInt(TextBox9.Text) & " AND " & CInt(TextBox10.Text)
                condicionesDevolucion += " AND CAST(L.NUMLINEA AS INT) BETWEEN " & CInt(TextBox9.Text) & " AND " & CInt(TextBox10.Text)
            ElseIf TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length > 0 Then
                condicionesVenta += " AND CAST(L.NUMLINEA AS INT) <= " & CInt(TextBox10.Text)
                condicionesDevolucion += " AND CAST(L.NUMLINEA AS INT) <= " & CInt(TextBox10.Text)
            ElseIf TextBox9.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length = 0 Then
                condicionesVenta += " AND CAST(L.NUMLINEA AS INT) >= " & CInt(TextBox9.Text)
                condicionesDevolucion += " AND CAST(L.NUMLINEA AS INT) >= " & CInt(TextBox9.Text)
            End If


            If TextBox11.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length > 0 Then
                condicionesVenta += " AND CAST(R.NUMRUBRO AS INT) BETWEEN " & CInt(TextBox11.Text) & " AND " & CInt(TextBox12.Text)
                condicionesDevolucion += " AND CAST(R.NUMRUBRO AS INT) BETWEEN " & CInt(TextBox11.Text) & " AND " & CInt(TextBox12.Text)
            ElseIf TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length > 0 Then
                condicionesVenta += " AND CAST(R.NUMRUBRO AS INT) <= " & CInt(TextBox12.Text)
                condicionesDevolucion += " AND CAST(R.NUMRUBRO AS INT) <= " & CInt(TextBox12.Text)
            ElseIf TextBox11.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length = 0 Then
                condicionesVenta += " AND CAST(R.NUMRUBRO AS INT) >= " & CInt(TextBox11.Text)
                condicionesDevolucion += " AND CAST(R.NUMRUBRO AS INT) >= " & CInt(TextBox11.Text)
            End If

            ' Since the literals carry no time, the upper bound is midnight at the start of the
            ' Hasta day.
            If TextBox15.Text.Trim.Length > 0 And TextBox16.Text.Trim.Length > 0 Then
                ' CAST of a date string to DATETIME is read according to the SQL Server session's
                ' DATEFORMAT and language, so the short-date text built by Validaciones must match
                ' that setting.
                condicionesVenta = condicionesVenta + " AND V.FECHAVENTA BETWEEN CAST('" & EscaparSQL(TextBox15.Text) & "' AS DATETIME) AND CAST('" & EscaparSQL(TextBox16.Text) & "' AS DATETIME)"
                condicionesDevolucion = condicionesDevolucion + " AND V.FECHAVENTA BETWEEN CAST('" & EscaparSQL(TextBox15.Text) & "' AS DATETIME) AND CAST('" & EscaparSQL(TextBox16.Text) & "' AS DATETIME)"
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length > 0 Then
                condicionesVenta = condicionesVenta + " AND V.FECHAVENTA <= CAST('" & EscaparSQL(TextBox16.Text) & "' AS DATETIME)"
                condicionesDevolucion = condicionesDevolucion + " AND V.FECHAVENTA <= CAST('" & EscaparSQL(TextBox16.Text) & "' AS DATETIME)"
            End If
            If TextBox15.Text.Trim.Length > 0 And TextBox16.Text.Trim.Length = 0 Then
                condicionesVenta = condicionesVenta + " AND V.FECHAVENTA >= CAST('" & EscaparSQL(TextBox15.Text) & "' AS DATETIME)"
                condicionesDevolucion = condicionesDevolucion + " AND V.FECHAVENTA >= CAST('" & EscaparSQL(TextBox15.Text) & "' AS DATETIME)"
            End If
        End If
        If ComboBox3.Text <> "TODOS" Then
            dblRevision = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", ComboBox3.Text, EmpCodigo, True)
            condicionesVenta = condicionesVenta & " AND P.CODESTADOPRODUCTO = " & dblRevision & " "
            condicionesDevolucion = condicionesDevolucion & " AND P.CODESTADOPRODUCTO = " & dblRevision & " "
        End If
    End Sub

    ''' <summary>
    ''' Builds the fragments for the profit report. It ignores CheckBox3 and ComboBox3. The sales
    ''' side uses aliases F, R and V.FECHAVENTA, the returns side uses FA, RU and D.FECHADEVOLUCION,
    ''' and lines use LI on both sides.
    ''' </summary>
    Sub ArmarCondicion2()
        condicionesVenta = ""
        condicionesDevolucion = ""


        ' Val reads the leading number and never throws: Val("12abc") gives 12 and Val("abc")
        ' gives 0.
        If TextBox9.Text.Trim <> "" Then
            condicionesVenta += " AND CAST(LI.NUMLINEA AS INT) >= " & Val(TextBox9.Text)
            condicionesDevolucion += " AND CAST(LI.NUMLINEA AS INT) >= " & Val(TextBox9.Text)
        End If
        If TextBox10.Text.Trim <> "" Then
            condicionesVenta += " AND CAST(LI.NUMLINEA AS INT) <= " & Val(TextBox10.Text)
            condicionesDevolucion += " AND CAST(LI.NUMLINEA AS INT) <= " & Val(TextBox10.Text)
        End If

        ' Branch bounds are trimmed before escaping and compared as strings, as in ArmarCondicion.
        If (TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0) Then
            condicionesVenta = condicionesVenta + "AND S.NUMSUCURSAL >= '" & EscaparSQL(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparSQL(TextBox2.Text.Trim) & "' "
            condicionesDevolucion = condicionesDevolucion + "AND S.NUMSUCURSAL >= '" & EscaparSQL(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparSQL(TextBox2.Text.Trim) & "' "
        End If
        If (TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0) Then
            condicionesVenta = condicionesVenta + "AND S.NUMSUCURSAL >= '" & EscaparSQL(TextBox1.Text.Trim) & "' "
            condicionesDevolucion = condicionesDevolucion + "AND S.NUMSUCURSAL >= '" & EscaparSQL(TextBox1.Text.Trim) & "' "

        End If
        If (TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0) Then
            condicionesVenta = condicionesVenta + "AND S.NUMSUCURSAL <= '" & EscaparSQL(TextBox2.Text.Trim) & "' "
            condicionesDevolucion = condicionesDevolucion + "AND S.NUMSUCURSAL <= '" & EscaparSQL(TextBox2.Text.Trim) & "' "

        End If
        ' The same family bounds go to F on the sales side and to FA on the returns side.
        If (TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0) Then
            condicionesVenta = condicionesVenta + "AND F.NUMFAMILIA >= '" & EscaparSQL(TextBox7.Text.Trim) & "' AND F.NUMFAMILIA <= '" & EscaparSQL(TextBox8.Text.Trim) & "' "
            condicionesDevolucion = condicionesDevolucion + "AND FA.NUMFAMILIA >= '" & EscaparSQL(TextBox7.Text.Trim) & "' AND FA.NUMFAMILIA <= '" & EscaparSQL(TextBox8.Text.Trim) & "' "
        End If
        If (TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0) Then
            condicionesVenta = condicionesVenta + "AND F.NUMFAMILIA >= '" & EscaparSQL(TextBox7.Text.Trim) & "' "
            condicionesDevolucion = condicionesDevolucion + "AND FA.NUMFAMILIA >= '" & EscaparSQL(TextBox7.Text.Trim) & "' "

        End If
        If (TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0) Then
            condicionesVenta = condicionesVenta + "AND F.NUMFAMILIA <= '" & EscaparSQL(TextBox8.Text.Trim) & "' "
            condicionesDevolucion = condicionesDevolucion + "AND FA.NUMFAMILIA <= '" & EscaparSQL(TextBox8.Text.Trim) & "' "
        End If
        ' A non-numeric line bound throws InvalidCastException at CInt even after Val above
        ' accepted it.
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicionesVenta += " AND CAST(LI.NUMLINEA AS INT) >= " & CInt(TextBox9.Text.Trim) & " AND CAST(LI.NUMLINEA AS INT) <= " & CInt(TextBox10.Text.Trim)
            condicionesDevolucion += " AND CAST(LI.NUMLINEA AS INT) >= " & CInt(TextBox9.Text.Trim) & " AND CAST(LI.NUMLINEA AS INT) <= " & CInt(TextBox10.Text.Trim)
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condicionesVenta += " AND CAST(LI.NUMLINEA AS INT) >= " & CInt(TextBox9.Text.Trim)
            condicionesDevolucion += " AND CAST(LI.NUMLINEA AS INT) >= " & CInt(TextBox9.Text.Trim)
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicionesVenta += " AND CAST(LI.NUMLINEA AS INT) <= " & CInt(TextBox10.Text.Trim)
            condicionesDevolucion += " AND CAST(LI.NUMLINEA AS INT) <= " & CInt(TextBox10.Text.Trim)
        End If
        ' Rubro is compared as an integer here, as in ArmarCondicion.
        If (TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0) Then
            condicionesVenta = condicionesVenta + " AND CAST(R.NUMRUBRO AS INT) >= " & CInt(TextBox11.Text.Trim) & " AND CAST(R.NUMRUBRO AS INT) <= " & CInt(TextBox12.Text.Trim) & " "
            condicionesDevolucion = condicionesDevolucion + " AND CAST(RU.NUMRUBRO AS INT) >= " & CInt(TextBox11.Text.Trim) & " AND CAST(RU.NUMRUBRO AS INT) <= " & CInt(TextBox12.Text.Trim) & " "
        End If
        If (TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0) Then
            condicionesVenta = condicionesVenta + " AND CAST(R.NUMRUBRO AS INT) >= " & CInt(TextBox11.Text.Trim) & " "
            condicionesDevolucion = condicionesDevolucion + " AND CAST(RU.NUMRUBRO AS INT) >= " & CInt(TextBox11.Text.Trim) & " "
        End If
        If (TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0) Then
            condicionesVenta = condicionesVenta + " AND CAST(R.NUMRUBRO AS INT) <= " & CInt(TextBox12.Text.Trim) & " "
            condicionesDevolucion = condicionesDevolucion + " AND CAST(RU.NUMRUBRO AS INT) <= " & CInt(TextBox12.Text.Trim) & " "
        End If

        ' Dates are quoted without CAST here, so SQL Server converts them implicitly against the
        ' date columns, again according to the session date format. These checks use TextLength
        ' without Trim.
        If (TextBox15.TextLength <> 0 And TextBox16.TextLength <> 0) Then
            condicionesVenta = condicionesVenta + "  AND V.FECHAVENTA >=  '" & EscaparSQL(TextBox15.Text.Trim) & "' AND V.FECHAVENTA <=  '" & EscaparSQL(TextBox16.Text.Trim) & "'  "
            condicionesDevolucion = condicionesDevolucion + "AND  D.FECHADEVOLUCION >=  '" & EscaparSQL(TextBox15.Text.Trim) & "' AND  D.FECHADEVOLUCION <=  '" & EscaparSQL(TextBox16.Text.Trim) & "'  "
        End If
        If (TextBox15.TextLength <> 0 And TextBox16.TextLength = 0) Then
            condicionesVenta = condicionesVenta + "  AND V.FECHAVENTA >=  '" & EscaparSQL(TextBox15.Text.Trim) & "'  "
            condicionesDevolucion = condicionesDevolucion + "AND  D.FECHADEVOLUCION >= '" & EscaparSQL(TextBox15.Text.Trim) & "' "
        End If
        If (TextBox15.TextLength = 0 And TextBox16.TextLength <> 0) Then
            condicionesVenta = condicionesVenta + "  AND V.FECHAVENTA <=  '" & EscaparSQL(TextBox16.Text.Trim) & "'  "
            condicionesDevolucion = condicionesDevolucion + "AND  D.FECHADEVOLUCION <=  '" & EscaparSQL(TextBox16.Text.Trim) & "' "
        End If
    End Sub
    ''' <summary>
    ''' Derives the report period: with both dates empty, the whole current year; with only Desde,
    ''' from Desde to 31/12 of that text's year; with only Hasta, from 01/01 of that text's year to
    ''' Hasta; with both, the entered dates. The year part comes from Funcion.Cadenas.Derecha with
    ''' length 4 applied to the date text.
    ''' </summary>
    Sub MesesAfectados()
        If (TextBox15.Text.Trim = "" And TextBox16.Text.Trim = "") Then
            fechadesde = "01/01/" & Funcion.Cadenas.Derecha(Date.Now.ToShortDateString, 4)
            fechahasta = "31/12/" & Funcion.Cadenas.Derecha(Date.Now.ToShortDateString, 4)
        Else
            If TextBox16.Text.Trim = "" Then
                ' The Desde text is used as Validaciones left it, so the year is taken from the
                ' normalised date string.
                fechadesde = TextBox15.Text
                fechahasta = "31/12/" & Funcion.Cadenas.Derecha(TextBox15.Text, 4)
            ElseIf TextBox15.Text.Trim = "" Then
                fechadesde = "01/01/" & Funcion.Cadenas.Derecha(TextBox16.Text, 4)
                fechahasta = TextBox16.Text
            Else
                fechadesde = TextBox15.Text
                fechahasta = TextBox16.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each Desde/Hasta pair is checked only when both ends are filled. Line and rubro are
    ''' compared by number; the others are string comparisons, case-insensitive under Option
    ''' Compare Text.
    ''' </summary>
    Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' String comparison: for example, Desde "2" with Hasta "10" is rejected, because "2"
            ' sorts after "10" as text.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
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

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            ' Numeric comparison through Val: Desde 9 with Hasta 10 passes here, whereas the same
            ' pair would fail as text.
            If Val(TextBox9.Text) > Val(TextBox10.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If Val(TextBox11.Text) > Val(TextBox12.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If


        If TextBox15.Text.Trim <> "" Then
            Try
                ' Converting to Date and back rewrites the box in the current culture's date
                ' format. Text that does not parse jumps to the Catch and stops the report.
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
            ' The parsed dates are compared, not the text, so the check does not depend on the
            ' format.
            If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                Mensaje("La fecha desde debe ser Menor")
                TextBox16.Focus()
                Return False
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' descripcion_rango receives the box, its description label, and the number column, table and
    ''' description column to look up for the company. Its returned text goes to Mensaje, which
    ''' stays silent for "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Products are looked up by CODIGOBARRA, the same column that the Desde/Hasta product filter
    ''' uses.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Normalises the Desde date when focus leaves the box. If it is later than Hasta, or cannot be
    ''' parsed, the box is emptied and refocused, so an invalid Desde is not kept.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Text = ""
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Text = ""
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Desde check. In addition, an empty Hasta is refilled with today's date, so
    ''' leaving the box never leaves it empty.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Text = ""
                TextBox16.Focus()
            End Try
        Else
            ' Today's date is written as the short date, the same form that Limpiar uses.
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub
    ''' <summary>
    ''' Maps the typed currency number to its code. A code of 0 means unknown: the popup is shown
    ''' and the default currency is rebound. Otherwise the description and the quotation for the
    ''' Hasta date are reloaded. An empty box also falls back to the default currency.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Trim.Length > 0 Then
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Moneda no esta definida")
                MonedaPredeterminada()
            Else
                Label3.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True)
                MonedaCotizacion()
                ' A description of "0" is shown as an empty label, matching the "0" convention
                ' that Mensaje uses.
                If Label3.Text = "0" Then Label3.Text = ""
            End If
        Else
            MonedaPredeterminada()
        End If

    End Sub
    ''' <summary>
    ''' '*' opens the MONEDA lookup and fills the code, number and description. The quotation is not
    ''' reloaded here; that happens in TextBox17_Validated when focus leaves the box.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim car As Short = Asc(e.KeyChar)
        If car = 13 Then TxtMoneda1.Focus()
        If car = 42 Then
            buscar_tabla_ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox16.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves focus to Mostrar; other characters reach TxtMoneda1 unchanged.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then cmdMostrar.Focus()
        If car = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Closes the focus ring: Down from the quotation goes back to Desde Sucursal.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox17.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' This and the following handlers have empty bodies. The events they name do nothing in this
    ''' class; all input behaviour comes from the KeyPress, KeyDown and Validated handlers above.
    ''' </summary>
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cantidad.CheckedChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub Utilidad_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Utilidad.CheckedChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub Cantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cantidad.Validated

    End Sub

    Private Sub Utilidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Utilidad.KeyPress

    End Sub

    Private Sub Utilidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Utilidad.Validated

    End Sub
End Class
End Namespace
