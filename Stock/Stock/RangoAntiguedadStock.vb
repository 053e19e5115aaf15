' Collects filters for a stock-age report and hands them to the report builder. The filters are
' branch, family, line, category and product-barcode ranges, a purchase-date window, a currency
' with its rate, and whether to include products that do not update stock. ArmarCondicion turns
' the text boxes into SQL fragment strings kept in form fields, and Informe passes those fields to
' Principal.informe.InfAntiguedadStock and shows the result in a Crystal Reports viewer. Loading
' the form styles controls, resets fields (which loads currencies and fetches a rate for the Hasta
' date), sets captions, and then restores window state and gradient colours from ElriVo.xml.
' Closing writes these settings back. Lookups opened with the '*' key return their key through the
' shared Campo_clave_tablas. Option Compare Text makes every string "=" and InStr in the file
' case-insensitive.
Option Compare Text
Imports LaMarvin.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports SentInformes
Namespace stock
Partial Public Class RangoAntiguedadStock
    Inherits System.Windows.Forms.Form
    Private SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL fragments, each starting with " AND ", that ArmarCondicion rebuilds on every Mostrar
    ''' click. Informe passes condiciones, condiciones_sucursal and condiciones_compra to the report
    ''' source.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condiciones_sucursal As String = ""
    Dim condiciones_compra As String = ""
    Dim condiciones_venta As String = ""
    Dim condiciones_ajuste As String = ""
    Dim condiciones_transferencia As String = ""
    Dim condiciones_devolucion As String = ""
    ''' <summary>
    ''' decimales holds MONEDA.DECIMALES for the selected currency. canDecimales is what the report
    ''' receives, and DecimalMoneda reduces it to 0 or CANDECIMALESIMPORTE.
    ''' </summary>
    Dim decimales, canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True

    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Colour names as returned by Color.Name. They are written to ElriVo.xml on close.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private mostrar As Boolean = True

    Dim DesTipoVta As Integer
    Dim HasTipoVta As Integer

    Dim recalcularstock As Boolean

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' Shared by both colour pickers. Refresh repaints the gradient with the new colour, and the
    ''' names are kept so the Closing handler can write them to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. The empty Catch keeps a failed brush from breaking
    ''' painting, for example a zero-sized client area while the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgbr As Brush
        Try
            lgbr = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgbr, ClientRectangle)
        Catch
        Finally
            ' lgbr stays Nothing when the brush constructor threw, so it is disposed only if it
            ' was created.
            If lgbr IsNot Nothing Then
                lgbr.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so it has to be redrawn whenever the form changes
    ''' size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. The file must exist and contain
    ''' configuration/Usuario. Each add element there needs key and value attributes, or loading the
    ''' form throws.
    ''' </summary>
    Sub Configuraciones()
        Dim rootApp As System.Reflection.Assembly
        rootApp = System.Reflection.Assembly.GetExecutingAssembly
        Dim configFileLocation As String
        ' The settings file is looked up beside the assembly that contains this form, not in the
        ' current working directory.
        configFileLocation = rootApp.Location
        Dim configFileLocation2 As String = configFileLocation
        configFileLocation2 = Path.GetDirectoryName(configFileLocation)
        Dim f As FileInfo = New FileInfo(configFileLocation2 + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(f.FullName)
        Dim nodeCursor As XmlNode
        ' Iterates the children of configuration/Usuario. Comments or other element types are
        ' skipped by the name check below.
        For Each nodeCursor In doc("configuration")("Usuario")
            If nodeCursor.Name = "add" Then
                Dim clieTam As XmlAttribute = nodeCursor.Attributes.GetNamedItem("key")
                ' "1" restores a maximized window. Any other value, including "0", gives the
                ' normal state.
                If clieTam.Value = "RangoAntiguedadStock" Then
                    Dim tam As XmlAttribute = nodeCursor.Attributes.GetNamedItem("value")
                    If tam.Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If clieTam.Value = "RangoAntiguedadStockColor1" Then
                    Dim tam As XmlAttribute = nodeCursor.Attributes.GetNamedItem("value")
                    ' Funcion.AColor reads both name forms that ColorChanged stores from
                    ' Color.Name: a colour name or an ARGB hex value.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(tam.Value.ToString)
                End If
                ' Same handling as Color1, for the bottom-right gradient colour.
                If clieTam.Value = "RangoAntiguedadStockColor2" Then
                    Dim tam As XmlAttribute = nodeCursor.Attributes.GetNamedItem("value")
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(tam.Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It reloads ElriVo.xml, overwrites the value attribute of each of
    ''' the three known keys, and saves the file. Keys absent from the file are not added. A missing
    ''' file or Usuario node throws here, while the form is closing.
    ''' </summary>
    Private Sub RangoAntiguedadStock_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim rootApp As System.Reflection.Assembly
        rootApp = System.Reflection.Assembly.GetExecutingAssembly
        Dim configFileLocation As String
        configFileLocation = rootApp.Location
        Dim configFileLocation2 As String = configFileLocation
        configFileLocation2 = Path.GetDirectoryName(configFileLocation)
        Dim f As FileInfo = New FileInfo(configFileLocation2 + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(f.FullName)
        Dim nodeCursor As XmlNode
        For Each nodeCursor In doc("configuration")("Usuario")
            If nodeCursor.Name = "add" Then
                Dim clieTam As XmlAttribute = nodeCursor.Attributes.GetNamedItem("key")
                If clieTam.Value = "RangoAntiguedadStock" Then
                    Dim tam As XmlAttribute = nodeCursor.Attributes.GetNamedItem("value")
                    ' Only Maximized is stored as "1". Normal and Minimized are both stored as "0"
                    ' and so reopen in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        tam.Value = "1"
                    Else
                        tam.Value = "0"
                    End If
                End If
                If clieTam.Value = "RangoAntiguedadStockColor1" Then
                    Dim tam As XmlAttribute = nodeCursor.Attributes.GetNamedItem("value")
                    tam.Value = Color1
                End If
                If clieTam.Value = "RangoAntiguedadStockColor2" Then
                    Dim tam As XmlAttribute = nodeCursor.Attributes.GetNamedItem("value")
                    tam.Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document, so other entries under Usuario are kept as they were
        ' loaded.
        doc.Save(f.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl; it does not recurse. That is why Load calls it
    ''' separately for the form and for each group box. Matching uses the runtime type name, so a
    ''' subclass whose name is not in the lists keeps its own font and colour.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        ' Para cada control en elControl
        Dim Sentfunc As New Funcion.Funcion
        ' Each configured size TAMANO1 to TAMANO3 gets 0.25 points added. For example, a TAMANO1
        ' of 8 gives 8.25-point text boxes and radio buttons.
        Dim TamFuente1, TamFuente2, TamFuente3, TamFuente4 As Single
        TamFuente1 = TAMANO1 + 0.25
        TamFuente2 = TAMANO2 + 0.25
        TamFuente3 = TAMANO3 + 0.25
        TamFuente4 = TAMANO4 + 0.25
        Dim Ele As Control
        For Each Ele In elControl.Controls
            ' Controlo el tipo de ele
            If Ele.GetType.Name = "TextBox" Or Ele.GetType.Name = "RadioButton" Or Ele.GetType.Name = "TxtConta" Or Ele.GetType.Name = "ComboBox" Then
                Ele.Font = New Font("Microsoft Sans Serif", TamFuente1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' CONCOLOR1 is split into red, green and blue by the Funcion helpers. The alpha is
                ' not passed, so the resulting colour is fully opaque.
                Ele.ForeColor = Color.FromArgb(Sentfunc.ColorRed(CONCOLOR1), Sentfunc.ColorGreen(CONCOLOR1), Sentfunc.ColorBlue(CONCOLOR1))
            End If
            If Ele.GetType.Name = "Label" Or Ele.GetType.Name = "GroupBox" Then
                Ele.Font = New Font("Microsoft Sans Serif", TamFuente2, FontStyle.Regular, GraphicsUnit.Point, 0)
                Ele.ForeColor = Color.FromArgb(Sentfunc.ColorRed(CONCOLOR2), Sentfunc.ColorGreen(CONCOLOR2), Sentfunc.ColorBlue(CONCOLOR2))
            End If
            ' Check boxes use the text-box size but their own colour, CONCOLOR4.
            If Ele.GetType.Name = "CheckBox" Then
                Ele.Font = New Font("Microsoft Sans Serif", TamFuente1, FontStyle.Regular, GraphicsUnit.Point, 0)
                Ele.ForeColor = Color.FromArgb(Sentfunc.ColorRed(CONCOLOR4), Sentfunc.ColorGreen(CONCOLOR4), Sentfunc.ColorBlue(CONCOLOR4))
            End If
            If Ele.GetType.Name = "Button" Then
                Ele.Font = New Font("Microsoft Sans Serif", TamFuente3, FontStyle.Regular, GraphicsUnit.Point, 0)
                Ele.ForeColor = Color.FromArgb(Sentfunc.ColorRed(CONCOLOR3), Sentfunc.ColorGreen(CONCOLOR3), Sentfunc.ColorBlue(CONCOLOR3))
            End If
            ' Every direct child gets the Escape handler, including the group boxes themselves.
            ' Controls inside the group boxes get it from the later calls for those boxes. Calling
            ' this twice for the same container would attach Salir twice.
            AddHandler Ele.KeyPress, AddressOf Salir
        Next
    End Sub

    ''' <summary>
    ''' KeyPress code 27 is Escape. Because AsignarEventos attaches this to the controls, Escape
    ''' closes the form from any of them.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The string "0" is treated as "nothing to show", so results from the range and description
    ''' checks can be passed straight in. Anything else appears in an auto-hiding popup titled
    ''' ElriVo.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String) ''''''''''''''' PERMITE MOSTRAR MENSAJES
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
    ''' Resets every filter to its empty state. TextBox13 (Hasta) is set to today before the combos
    ''' are refilled, because refilling ComboBox2 fetches the rate for the date in TextBox13.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox12.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        TextBox13.Text = funFecha()
        ' The items are cleared before refilling so that repeated Limpiar clicks do not duplicate
        ' entries.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        cargarcombobox1()
        cargarcombobox2()
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        Campo_clave_tablas = 0
        TextBox1.Focus()
        CheckBox1.Checked = True
        CheckBox2.Checked = False
        ' Assumes CheckedListBox2 has at least one item. Setting SelectedIndex also raises its
        ' change handler, which leaves only item 0 checked.
        CheckedListBox2.SetItemChecked(0, True)
        CheckedListBox2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Sets the Spanish captions and tooltips. In the button captions, "&amp;" marks the Alt
    ''' shortcut letter. It also gives the rate box CANDECIMALESIMPORTE decimals.
    ''' </summary>
    Public Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label16.Text = "Tipo Precio"
        Label18.Text = "Desde Familia"
        Label28.Text = "Hasta Familia"
        Label19.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label29.Text = "Desde Linea"
        Label24.Text = "Hasta Linea"
        Label20.Text = "Desde Producto"
        Label25.Text = "Hasta Producto"
        Label21.Text = "Desde Rubro"
        Label27.Text = "Hasta Rubro"
        Label22.Text = "Moneda"
        Label23.Text = "Cotización"
        CheckBox3.Text = "Listar Todos"
        CheckBox2.Text = "Incluir Productos que NO actualizan Stock"
        CheckBox1.Text = "Recalcular Costo"
        GroupBox3.Text = "Moneda del informe"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Ver el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub


    Private Sub cargarcombobox1()

        ' Item 1 is "Mayorista", so that option starts selected.
        ComboBox1.Items.Add("Detalle")
        ComboBox1.Items.Add("Mayorista")
        ComboBox1.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Builds today's date in a fixed day/month/year order, whatever the culture. Day 5 of month 3
    ''' gives "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim Año, Mes, Fecha, Dia As String
        Dia = Format(Now(), "dd")
        Mes = Format(Now(), "MM")
        Año = Format(Now(), "yyyy")
        Fecha = Dia & "/" & Mes & "/" & Año
        Return Fecha
    End Function

    ''' <summary>
    ''' Loads the company's currencies into ComboBox2 and preselects the one with PRIORIDAD = 1. If
    ''' several have it, the last one read wins. If none has it, index 0 is used and Tag starts as
    ''' "0".
    ''' </summary>
    Private Sub cargarcombobox2()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox2.Tag = "0"
        Dim indicePrioridad As Integer = 0
        While dr.Read()
            ' Items.Add returns the position of the new item, which is remembered for the priority
            ' currency.
            Dim indice As Integer = ComboBox2.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox2.Tag = dr("CODMONEDA")
                indicePrioridad = indice
            End If
        End While
        ' The shared reader is closed before the selection change below runs lookups of its own.
        dr.Close()
        ' Needs at least one currency, or index 0 throws. Setting the index raises
        ' SelectedIndexChanged, which replaces Tag with the code of the selected description
        ' and fetches the rate. The rate is fetched again on the next line.
        ComboBox2.SelectedIndex = indicePrioridad
        MonedaCotizacion()


    End Sub
    ''' <summary>
    ''' Refreshes canDecimales and loads the selling rate for the currency code in ComboBox2.Tag on
    ''' the date in TextBox13.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            DecimalMoneda()
            Dim ds As New DataSet()
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox2.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Venta from the first row into Text. Clearing it
            ' right away leaves that value as plain text that is no longer tied to the DataSet, so
            ' later edits stay in the box only.
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' The Finally block runs even after an error, so an empty rate box always prompts the
            ' user to enter a rate for that date.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Styling and event wiring come first, Limpiar fills the combos and the
    ''' rate, texto sets captions, and Configuraciones, which throws if ElriVo.xml is missing or
    ''' malformed, restores window state and colours last.
    ''' </summary>
    Private Sub RangoAntiguedadStock_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Asigna eventos a todos los controles de ( Me )
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox2)
        Limpiar()
        texto()
        Configuraciones()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Passes the table and field names to the search dialog through the shared CodigoBus,
    ''' NumCodigoBus, DescripcionBus and NombretablaBus values. It shows the dialog modally and puts
    ''' the chosen key in Campo_clave_tablas. Cancel leaves that value at 0, which every caller
    ''' treats as "nothing chosen".
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim resultado As parametros
        Dim Buscar As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        Buscar.Text = nombre_tabla
        Buscar.ShowDialog()
        If Buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            resultado = Buscar.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        Buscar.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion has to run first, because Informe reads the condition fields it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        Informe()
    End Sub

    ''' <summary>
    ''' Fills Reportes.infAntiguedadStock with the stock's age for the conditions, in the currency
    ''' chosen at its rate, and shows it in a new viewer.
    ''' </summary>
    Private Sub Informe()
        ' Each click creates a new viewer and report, so earlier reports stay open in their own
        ' windows.
        Ver = New VerInformes
        reporte = New Reportes.infAntiguedadStock
        ' The arguments are the Desde and Hasta dates as typed, the currency description, the rate
        ' as a decimal, the decimals to show, the selected CheckedListBox2 option, and the three
        ' condition fragments.
        reporte.SetDataSource(Principal.informe.InfAntiguedadStock(TextBox2.Text.Trim, TextBox13.Text.Trim, ComboBox2.Text, TxtMoneda1.ValorDecimal, canDecimales,
                                                                   CheckedListBox2.SelectedIndex, condiciones, condiciones_sucursal, condiciones_compra))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Doubling each single quote keeps the value inside one SQL string literal. O'Neil becomes
    ''' O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Text is parsed under the current culture and rewritten as yyyyMMdd. Input read as day 7,
    ''' month 4 becomes the year digits followed by 0407. Text that does not parse is sent as typed,
    ''' with quotes escaped, and the server's CAST decides what it means.
    ''' </summary>
    Private Function FechaSql(ByVal valor As String) As String
        Dim fecha As Date
        If Date.TryParse(valor, fecha) Then Return fecha.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        Return EscaparSql(valor)
    End Function

    ''' <summary>
    ''' Each From/To pair of boxes becomes a BETWEEN when both ends are filled, "&lt;=" when only To
    ''' is filled, "&gt;=" when only From is filled, and nothing when both are empty. Values are
    ''' compared as quoted text literals.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condiciones_sucursal = ""
        condiciones_compra = ""
        condiciones_venta = ""

        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length > 0 Then condiciones_sucursal = " AND S.NUMSUCURSAL BETWEEN '" + EscaparSql(TextBox1.Text.Trim) + "' AND '" + EscaparSql(TextBox14.Text.Trim) + "'"
            If TextBox1.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length > 0 Then condiciones_sucursal = " AND S.NUMSUCURSAL <= '" + EscaparSql(TextBox14.Text.Trim) + "'"
            If TextBox1.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length = 0 Then condiciones_sucursal = " AND S.NUMSUCURSAL >= '" + EscaparSql(TextBox1.Text.Trim) + "'"


            ' The family filter assigns condiciones instead of appending to it, so it starts the
            ' chain that the line, category and barcode filters extend.
            If TextBox8.Text.Trim.Length > 0 And TextBox9.Text.Trim.Length > 0 Then condiciones = " AND F.NUMFAMILIA BETWEEN '" + EscaparSql(TextBox8.Text.Trim) + "' AND '" + EscaparSql(TextBox9.Text.Trim) + "'"
            If TextBox8.Text.Trim.Length = 0 And TextBox9.Text.Trim.Length > 0 Then condiciones = " AND F.NUMFAMILIA <= '" + EscaparSql(TextBox9.Text.Trim) + "'"
            If TextBox8.Text.Trim.Length > 0 And TextBox9.Text.Trim.Length = 0 Then condiciones = " AND F.NUMFAMILIA >= '" + EscaparSql(TextBox8.Text.Trim) + "'"


            If TextBox6.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length > 0 Then condiciones = condiciones + " AND L.NUMLINEA BETWEEN '" + EscaparSql(TextBox6.Text.Trim) + "' AND '" + EscaparSql(TextBox5.Text.Trim) + "'"
            If TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length > 0 Then condiciones = condiciones + " AND L.NUMLINEA <= '" + EscaparSql(TextBox5.Text.Trim) + "'"
            If TextBox6.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length = 0 Then condiciones = condiciones + " AND L.NUMLINEA >= '" + EscaparSql(TextBox6.Text.Trim) + "'"

            If TextBox7.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length > 0 Then condiciones = condiciones + " AND R.NUMRUBRO BETWEEN '" + EscaparSql(TextBox7.Text.Trim) + "' AND '" + EscaparSql(TextBox10.Text.Trim) + "'"
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length > 0 Then condiciones = condiciones + " AND R.NUMRUBRO  <= '" + EscaparSql(TextBox10.Text.Trim) + "'"
            If TextBox7.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length = 0 Then condiciones = condiciones + " AND R.NUMRUBRO  >= '" + EscaparSql(TextBox7.Text.Trim) + "'"

            ' The barcode range from TextBox3 to TextBox12 is handled by
            ' armar_condiciones_informe, which receives the fragments built so far and returns the
            ' extended condiciones.
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "P.CODIGOBARRA", TextBox3, TextBox12, 25, 0)

        End If

        ' Dates go to the server as text inside CAST(... AS DATETIME). They are sent as yyyyMMdd,
        ' which SQL Server reads the same under any session date format.
        If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then condiciones_compra = " AND C.FECHACOMPRA BETWEEN CAST('" + FechaSql(TextBox2.Text.Trim) + "' AS DATETIME) AND CAST('" + FechaSql(TextBox13.Text.Trim) + "' AS DATETIME)"
        ' Limpiar and TextBox13's Validated handler both fill the Hasta date, so in practice an
        ' upper purchase-date bound is usually present.
        If TextBox2.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length > 0 Then condiciones_compra = " AND C.FECHACOMPRA <= CAST('" + FechaSql(TextBox13.Text.Trim) + "' AS DATETIME)"
        If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length = 0 Then condiciones_compra = " AND  C.FECHACOMPRA >= CAST('" + FechaSql(TextBox2.Text.Trim) + "' AS DATETIME)"

        ' A NULL ACTUALIZARSTOCK counts as 1. When checked, products flagged 0 or 1 are included.
        ' When unchecked, only those flagged 1 are. Any other flag value is excluded in both
        ' cases.
        If CheckBox2.Checked = True Then
            condiciones = condiciones & " AND ISNULL(P.ACTUALIZARSTOCK,1) IN (0,1) "
        Else
            condiciones = condiciones & " AND ISNULL(P.ACTUALIZARSTOCK,1) = 1 "
        End If
    End Sub

    ''' <summary>
    ''' Branch From box. Enter moves to the To box. '*' (code 42) opens the branch lookup and fills
    ''' in the branch number and description. Setting Tecla to 0 marks the key as handled, so '*' is
    ''' never typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox14.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                Label2.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                ' A description of "0" is blanked, the same value Mensaje treats as "nothing to
                ' show".
                If Label2.Text = "0" Then Label2.Text = ""
            Else
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label2.Text = ""
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Accepts only '/', digits, Backspace, Enter and '*'. Any other key becomes 0 and is
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short
        Dim charfoto As Object
        Tecla = Asc(e.KeyChar)
        charfoto = "/0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(charfoto, Chr(Tecla), CompareMethod.Text) = 0 Then
            Tecla = 0
        Else
            ' After two or five characters the next digit gets a slash inserted before it. Typing
            ' 0, 5, 0, 3 therefore produces "05/03" while typing.
            If Tecla >= 48 And Tecla <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If
            If Tecla = 13 Then
                TextBox13.Focus()
            End If
            ' '*' fills in today's date and is itself suppressed.
            If Tecla = 42 Then
                TextBox2.Text = funFecha()
                Mensaje("Fecha de Hoy fijada como Desde...")
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key filter and auto-slash as the Desde box. A rejected key becomes 0, so none of the
    ''' checks below match it. Enter jumps to the Mostrar button.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Tecla As Short
        Dim charfoto As Object
        Tecla = Asc(e.KeyChar)
        charfoto = "/0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(charfoto, Chr(Tecla), CompareMethod.Text) = 0 Then
            Tecla = 0
        End If
        If Tecla >= 48 And Tecla <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
            TextBox13.AppendText("/")
        End If
        If Tecla = 13 Then
            cmdMostrar.Focus()
        End If

        If Tecla = 42 Then
            TextBox13.Text = funFecha()
            Mensaje("Fecha de Hoy fijada como Hasta...")
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Category From box, with the same Enter and '*' lookup behaviour as the branch boxes but
    ''' using the RUBRO table.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox10.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo, True)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo, True)
                If Label6.Text = "0" Then Label6.Text = ""
            Else
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Category To box. Its lookup is identical to the From box, but it fills TextBox10 and
    ''' Label14.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox3.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo, True)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo, True)
                If Label14.Text = "0" Then Label14.Text = ""
            Else
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label14.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Family From box, using the FAMILIA lookup.
    ''' </summary>
    Private Sub TextBox8_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox9.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", Campo_clave_tablas, EmpCodigo, True)
                Label8.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", Campo_clave_tablas, EmpCodigo, True)
                If Label8.Text = "0" Then Label8.Text = ""
            Else
                TextBox8.Tag = 0
                TextBox8.Text = ""
                Label8.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Family To box. Enter continues to the line From box.
    ''' </summary>
    Private Sub TextBox9_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox6.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Text = sentFuncion.Descripcion_Tabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", Campo_clave_tablas, EmpCodigo, True)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", Campo_clave_tablas, EmpCodigo, True)
                If Label15.Text = "0" Then Label15.Text = ""
            Else
                TextBox9.Tag = 0
                TextBox9.Text = ""
                Label15.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The arrow keys walk the same ring as Enter: Hasta date, branch From and To, family From and
    ''' To, line From and To, category From and To, barcode From and To, Desde date, and back. Up
    ''' goes the other way round the ring.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox14.Focus()
            Case Keys.Up
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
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
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox10.Focus()

        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' When the box is left with text, the branch description is looked up into Label2 and the
    ''' From/To pair is checked for order. Both results go through Mensaje, so a "0" result stays
    ''' silent.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox14))

        Else
            Label2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' CDate parses under the current culture and the box is rewritten in the normalized short
    ''' date. If Hasta is then earlier than Desde, a message appears and focus returns. Unparseable
    ''' text gives the "enter a valid date" message.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then
                        Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                        TextBox2.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox2.Focus()
            Finally

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same check from the Hasta side. An empty Hasta box is filled with today in the culture's
    ''' short date format, not the dd/MM/yyyy that funFecha produces.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Try
                TextBox13.Text = CDate(TextBox13.Text)
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try
        Else
            TextBox13.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' The barcode From and To boxes look up DESPRODUCTO by CODIGOBARRA, and each one re-checks the
    ''' whole TextBox3 to TextBox12 range.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))

            Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label4.Text = ""
        End If
    End Sub

    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The category boxes check the TextBox7 to TextBox10 pair. The family boxes below check the
    ''' TextBox8 to TextBox9 pair.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If
    End Sub


    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox8, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox8, TextBox9))
        Else
            Label8.Text = ""
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox9, Label15, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox8, TextBox9))
        Else
            Label15.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Clearing the selection leaves ComboBox2.Text empty, so the change handler skips the currency
    ''' lookup.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComboBox2.SelectedIndex = -1
        ComboBox2.Focus()

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Uses MONEDA.DECIMALES only as a switch. A currency with 0 decimals gives 0. Any other count,
    ''' for example 2 or 3, gives CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox2.Tag, EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub


    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
        End If
    End Sub

    ''' <summary>
    ''' The code is resolved again from the description, because Tag may still hold the code from
    ''' cargarcombobox2's priority scan. An empty Text, as after SelectedIndex = -1, skips the
    ''' lookup so the current rate stays.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        If ComboBox2.Text.Trim.Length <> 0 Then
            ComboBox2.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox2.Text, EmpCodigo, True)
            DecimalMoneda()
            MonedaCotizacion()

        End If

    End Sub

    ''' <summary>
    ''' Line From box. Besides the number and description, it stores the chosen key in Tag as a
    ''' number. Cancelling the lookup resets Tag to 0 and clears the box and label.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox5.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo, True)
                Label30.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo, True)
                If Label30.Text = "0" Then Label30.Text = ""
            Else
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Line To box. Same lookup as the From box, but Tag stores the key as a string.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox7.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 0)
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = CStr(Campo_clave_tablas)
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo, True)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo, True)
                If Label31.Text = "0" Then Label31.Text = ""
            Else
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label31.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The line boxes check the TextBox6 to TextBox5 pair after each edit.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox6, Label30, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label30.Text = ""
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox5, Label31, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label31.Text = ""
        End If
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    ''' <summary>
    ''' Branch To box. It describes the branch in Label9 and re-checks the TextBox1 to TextBox14
    ''' pair.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If TextBox14.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox14, Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox14))

        Else
            Label9.Text = ""
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Branch To box. Enter moves on to the family From box, and '*' opens the branch lookup.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox8.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                If Label9.Text = "0" Then Label9.Text = ""
            Else
                TextBox14.Tag = 0
                TextBox14.Text = ""
                Label9.Text = ""

            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Barcode From box. '*' uses MdBuscador.Buscar_Tabla_Ultimo instead of buscar_tabla. The
    ''' chosen key is still read back from Campo_clave_tablas, and the barcode and description are
    ''' fetched by CODPRODUCTO.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox12.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Productos", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo, True)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo, True)
            Else
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
            End If

        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' Barcode To box. Enter moves on to the Desde date box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox2.Focus()
        End If
        If Tecla = 42 Then
            Tecla = 0
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Productos", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo, True)
                Label12.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo, True)
            Else
                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label12.Text = ""
            End If


        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Makes the checked list act as a single choice. It unchecks every item and then checks the
    ''' selected one, so selecting item 2 of three leaves only item 2 checked. Informe reads
    ''' SelectedIndex, so the check mark only mirrors that choice.
    ''' </summary>
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
        Dim intValueToSave As Integer = CheckedListBox2.SelectedIndex
        Dim intCounter As Integer
        For intCounter = 0 To CheckedListBox2.Items.Count - 1
            CheckedListBox2.SetItemChecked(intCounter, False)
        Next
        CheckedListBox2.SetItemChecked(intValueToSave, True)
    End Sub

End Class
End Namespace
