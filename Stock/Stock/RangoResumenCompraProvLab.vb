' Collects the filters for a purchases report (branch, date, provider, laboratory, currency and
' voucher-type ranges, plus a report currency and its exchange rate) and opens the report in a
' viewer. Load clears the fields, fetches the default currency and today's rate, restores window
' state and gradient colours from ElriVo.xml and presets both branch boxes. Closing writes the
' window state and colours back to the same file. Each code box filters typed keys, opens a search
' on '*', moves on with Enter or the arrow keys and, once left, checks its value and fills the
' label beside it. Showing the report runs Validaciones, then ArmarCondicion to build the SQL
' filter in condiciones, then infResumenComprasProvLab, which passes that filter and the on-screen
' values to informe.
Imports WinPopup.WinPopup
Imports Funcion.Funcion
Imports System.Xml

Namespace Stock
Partial Public Class RangoResumenCompraProvLab
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Colour names of the two gradient ends. Only ColorChanged fills them, and the Closing handler
    ''' writes them back to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' SQL filter text built by ArmarCondicion and passed to the report data call. Every clause it
    ''' holds starts with " AND ", so it can be appended after an existing WHERE.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesProv As String = ""
    Dim condicionesLab As String = ""

    ''' <summary>
    ''' Decimal places for amounts in the report currency, set by DecimalMoneda and passed to the
    ''' report.
    ''' </summary>
    Dim canDecimales As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Repaints first so the gradient uses the new colours, then keeps their names for the Closing
    ''' handler to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
     ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor. The
    ''' empty Catch swallows the ArgumentException that LinearGradientBrush raises for a zero-width
    ''' or zero-height rectangle, for example while the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim br As Brush
        Try

            br = New System.Drawing.Drawing2D.LinearGradientBrush _
            (Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)

        Catch
        Finally
            ' br stays Nothing when the brush constructor throws, so the check keeps Dispose from
            ' failing on that path.
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Without a full repaint on resize, only the newly exposed strip would be painted and the
    ''' gradient would not stretch across the new size.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, the add element
    ''' keyed by the form name holds "1" for maximized and any other value for normal. The keys
    ''' formed from the form name plus "Color1" and "Color2" hold colour names for Color.FromName.
    ''' The file and the Usuario element must exist, and every add element needs key and value
    ''' attributes, or this throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim executableAssemblyFileName As String = _
                    System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim exeFileInfo As New IO.FileInfo( _
        System.IO.Path.GetDirectoryName(executableAssemblyFileName) & _
         "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(exeFileInfo.FullName())
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The three key tests are independent, so each add element can match at most one
                ' of the form name, name plus "Color1" or name plus "Color2".
                If node.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Mirrors Configuraciones in reverse. It only updates add elements that already carry the
    ''' matching keys and creates none, and it saves the file even when nothing matched. The window
    ''' state is stored as "1" for maximized and "0" otherwise.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim executableAssemblyFileName As String = _
                   System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim exeFileInfo As New IO.FileInfo( _
        System.IO.Path.GetDirectoryName(executableAssemblyFileName) & _
         "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(exeFileInfo.FullName())
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    ' Color1 and Color2 hold names only after a ColorChanged event has run in this
                    ' session.
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(exeFileInfo.FullName())

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto. Character 27 is Esc, so Esc closes the form
    ''' whenever the form itself receives the key press.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets the Spanish captions and tooltips and attaches the Esc handler. Load calls it once. A
    ''' second call would attach Salir a second time.
    ''' </summary>
    Sub Texto()
        Label2.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label16.Text = "Desde Fecha"
        Label14.Text = "Hasta Fecha "
        Label3.Text = "Desde Proveedor"
        Label4.Text = "Hasta Proveedor"
        Label20.Text = "Desde Moneda"
        Label22.Text = "Hasta Moneda"
        Label11.Text = "Moneda"
        Label12.Text = "Cotización"
        Label26.Text = "Desde Comprobante"
        Label25.Text = "Hasta Comprobante"
        GroupBox1.Text = "Compra"
        FlatRadioButton1.Text = "Todos"
        FlatRadioButton2.Text = "Contado"
        FlatRadioButton3.Text = "Crédito"
        GroupBox2.Text = "Tipo"
        FlatRadioButton4.Text = "Detallado"
        FlatRadioButton5.Text = "Resumido"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = Now.ToShortDateString
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TxtMoneda1.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""

        Label7.Text = ""
        Label17.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label15.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label24.Text = ""
        Label19.Text = ""
        Label8.Text = ""
        Label13.Text = ""

        ' MonedaPredeterminada already calls MonedaCotizacion, so the rate is requested again by
        ' the next call.
        Call MonedaPredeterminada()

        Call MonedaCotizacion()

        TextBox2.Focus()

        FlatRadioButton1.Checked = True
        FlatRadioButton5.Checked = True
    End Sub
    ''' <summary>
    ''' Fills the report currency from the row funcion.Predeterminado returns in the DataSet's
    ''' "Table". TextBox7 shows NUMMONEDA and keeps CODMONEDA in Tag, and Label15 shows DESMONEDA.
    ''' The bindings stay attached, so Tag holds the code that MonedaCotizacion and DecimalMoneda
    ''' read.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim table As New DataSet
            table = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Clearing first is needed because adding a second binding to the same property of a
            ' control throws ArgumentException when this runs again from limpiar or a Validated
            ' handler.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", table, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", table, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", table, "Table.CODMONEDA"))

            Call MonedaCotizacion()

        Catch
        Finally
            ' The Finally block runs even when the lookup threw, so an empty currency box always
            ' produces the warning.
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads today's selling rate (Cotizacion1Venta) for the currency whose code is in TextBox7.Tag
    ''' into TxtMoneda1. The date is always Now, not the report's date range.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim tableMoneda As New DataSet
            tableMoneda = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Now.ToShortDateString)
            TxtMoneda1.DataBindings.Clear()
            ' Binding and then at once clearing the binding leaves the fetched value in Text as
            ' plain text, so the user can overwrite it without the DataSet pushing it back.
            TxtMoneda1.DataBindings.Add(New Binding("Text", tableMoneda, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Dim coti As Decimal
            ' CDec throws on empty or non-numeric text, which skips TextoSQL and drops into the
            ' empty Catch. TextoSQL therefore only receives a value that parses as a decimal.
            coti = CDec(TxtMoneda1.Text)
            Call TxtMoneda1.TextoSQL(CStr(TxtMoneda1.Text))
        Catch ex As Exception
        Finally

            ' When no rate came back, the box stays empty and the user is asked to enter one.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Now.ToShortDateString + " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the currency's DECIMALES column reads "0", amounts are shown without decimals. Any
    ''' other value uses CANDECIMALESIMPORTE, converted to Integer. It depends on TextBox7.Tag
    ''' already holding the chosen currency code.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole text and moves focus there, so the user can retype a rejected range bound
    ''' at once.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal. For example
    ''' O'Brien becomes O''Brien. Nothing is returned as Nothing.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The order matters. limpiar resets the fields and the default currency, Texto sets captions,
    ''' and Configuraciones applies the saved window state and colours. The currency is loaded again
    ''' before DecimalMoneda, which needs TextBox7.Tag. Only then are both branch boxes preset to
    ''' "13", with their descriptions looked up.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)

        limpiar()

        Texto()

        Configuraciones()

        Call MonedaPredeterminada()
        DecimalMoneda()

        TextBox2.Text = "13"
        ' Sets the label directly, because Validated does not run for text assigned in code.
        Label6.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
        TextBox1.Text = "13"
        Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Validaciones must pass before ArmarCondicion rebuilds condiciones. The report call only
    ''' reads condiciones, so skipping the rebuild would reuse the previous filter.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            Call ArmarCondicion()
            Call infResumenComprasProvLab()
        End If
    End Sub

    Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call limpiar()
    End Sub

    ''' <summary>
    ''' Start provider box. Only letters (including ñ and accented vowels), digits 0-9, "/&amp;#@",
    ''' space, Backspace (8), Enter (13) and '*' (42) get through. For example '-' or '.' is
    ''' swallowed by setting e.Handled. Enter moves to TextBox4. '*' opens the provider search, then
    ''' is swallowed itself.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim fstring As Object
        fstring = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" + Chr(48) + Chr(49) + Chr(50) + Chr(51) + Chr(52) + Chr(53) + Chr(54) + Chr(55) + Chr(56) + Chr(57) + Chr(Keys.Back) + Chr(Keys.Enter) + Chr(32) + Chr(42)
        If InStr(CStr(fstring), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            ' Campo_clave_tablas is left at 0 when the search produced no selection. In that case
            ' the box, its Tag and Label7 are cleared. Otherwise the selected key goes to Tag, and
            ' the provider number and name are looked up from it.
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0 : TextBox3.Text = "" : Label7.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Label7.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Stores the table and column names in the shared search variables, then shows
    ''' BuscadoresGrilla modally. Campo_clave_tablas is reset to 0 first, so any result other than
    ''' OK leaves 0, which callers read as nothing chosen. On OK it takes CodBuscar from
    ''' ResultadoBusqueda.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim frmBuscador As New BuscadoresGrilla
        Dim s As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        frmBuscador.Text = nombre_tabla
        frmBuscador.ShowDialog()
        If frmBuscador.DialogResult() = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = frmBuscador.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        frmBuscador.Dispose()
    End Sub

    ''' <summary>
    ''' End provider box. It uses the same key filter and search as TextBox3, but Enter moves on to
    ''' the start laboratory box and the result fills Label17.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim fstring As Object
        fstring = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" + Chr(48) + Chr(49) + Chr(50) + Chr(51) + Chr(52) + Chr(53) + Chr(54) + Chr(55) + Chr(56) + Chr(57) + Chr(Keys.Back) + Chr(Keys.Enter) + Chr(32) + Chr(42)
        If InStr(CStr(fstring), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox4.Tag = 0 : TextBox4.Text = "" : Label17.Text = ""
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Label17.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Report currency box. There is no character filter here. Enter moves to the rate box, and '*'
    ''' searches MONEDA. The rate is not reloaded here; TextBox7_Validated does that when focus
    ''' leaves.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda1.Focus()

        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox7.Tag = 0 : TextBox7.Text = "" : Label15.Text = ""
            Else
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the end date. '*' shows the date control's own Mensaje text and is not
    ''' swallowed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub


    ''' <summary>
    ''' End voucher-type box (the upper bound in ArmarCondicion). Enter moves to the start provider
    ''' box. '*' searches TIPOCOMPROBANTE and fills Tag, the number and Label19.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox10.Tag = 0 : TextBox10.Text = "" : Label19.Text = ""
            Else
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Start voucher-type box (the lower bound in ArmarCondicion). Enter moves to TextBox10.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox11.Tag = 0 : TextBox11.Text = "" : Label24.Text = ""
            Else
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Start currency-range box. Enter moves to the end box TextBox13, and '*' fills it from a
    ''' MONEDA search.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox13.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox12.Tag = 0 : TextBox12.Text = "" : Label21.Text = ""
            Else
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End currency-range box. Enter moves on to the report currency TextBox7.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox13.Tag = 0 : TextBox13.Text = "" : Label23.Text = ""
            Else
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in the rate box sends focus to the Show button, which ends the Enter chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow-key handlers form one loop: TextBox2, TextBox1, Fecha1, Fecha2, TextBox3,
    ''' TextBox4, TextBox5, TextBox6, TextBox7, TxtMoneda1 and back to TextBox2. The voucher and
    ''' currency-range boxes join that loop from the side.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha2.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha2.Focus()
            Case Keys.Down : TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox12.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Validated runs after focus has already left, so Focus() pulls the user back to an unknown
    ''' provider, whose number has been cleared. A provider number of zero returned by Validar_Tabla
    ''' counts as not found. A blank box is allowed and only clears the name.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox3.Text, EmpCodigo) = 0 Then
                Label7.Text = ""
                Mensaje("Proveedor no esta definido")
                TextBox3.Text = "" : TextBox3.Focus()
            Else
                Label7.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox3.Text, EmpCodigo)
            End If
        Else
            Label7.Text = ""
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox4.Text, EmpCodigo) = 0 Then
                Label17.Text = ""
                Mensaje("Proveedor no esta definido")
                TextBox4.Text = "" : TextBox4.Focus()
            Else
                Label17.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox4.Text, EmpCodigo)
            End If
        Else
            Label17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Keeps the report currency consistent. An unknown or blank entry falls back to the default
    ''' currency and its rate. A valid entry replaces Tag with its CODMONEDA before MonedaCotizacion
    ''' runs, because that call reads Tag. Decimals are recomputed on every path.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox7.Text, EmpCodigo) = 0 Then
                Label15.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox7.Text = "" : TextBox7.Focus() : Label15.Text = ""
                Call MonedaPredeterminada()
                Call MonedaCotizacion()
            Else
                TextBox7.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox7.Text, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox7.Text, EmpCodigo)

                Call MonedaCotizacion()
            End If
        Else
            TextBox7.Text = "" : Label15.Text = ""
            Call MonedaPredeterminada()
            Call MonedaCotizacion()
        End If
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Shows whatever Mensaje text the date control holds after each edit.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Me.Fecha2.Mensaje)

    End Sub

    ''' <summary>
    ''' The filter text ends at "CODEMPRESA = ", and EmpCodigo is passed alongside it. The trimmed
    ''' number is quote-escaped because it sits inside a literal. Unlike the provider boxes, an
    ''' unknown voucher type keeps its text and only loses its description.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            If funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & EscaparComillas(Me.TextBox10.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) = 0 Then
                Label19.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox10.Text, EmpCodigo)
            End If
        Else
            Label19.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TextBox10_Validated, for the start voucher-type box and Label24.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            If funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & EscaparComillas(Me.TextBox11.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) = 0 Then
                Label24.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox11.Text, EmpCodigo)
            End If
        Else
            Label24.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' An unknown currency is cleared and focus returns here. A valid one gets its description.
    ''' MonedaCotizacion reads TextBox7.Tag, so the rate reloaded here is the one for the report
    ''' currency, not for this box.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox12.Text, EmpCodigo) = 0 Then
                Label21.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox12.Text = "" : TextBox12.Focus()
            Else
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox12.Text, EmpCodigo)

                Call MonedaCotizacion()
            End If
        Else
            Label21.Text = ""
        End If
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox13.Text, EmpCodigo) = 0 Then
                Label23.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox13.Text = "" : TextBox13.Focus()
            Else
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox13.Text, EmpCodigo)

                Call MonedaCotizacion()
            End If
        Else
            Label23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' An empty currency restores the default currency and its rate. An empty rate is refetched for
    ''' the current currency. A rate the user typed is kept. Decimals are always refreshed.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            Call MonedaPredeterminada()

            Call MonedaCotizacion()
        Else
            If TxtMoneda1.Text.Trim.Length = 0 Then
                Call MonedaCotizacion()
            End If
        End If
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Returns False at the first range whose bounds are reversed, after showing a message and
    ''' putting focus (or a selection) on the box to correct. Bounds are compared as trimmed
    ''' strings, not numbers. For example "9" sorts after "10", so desde "9" and hasta "10" is
    ''' rejected. Only the dates compare as dates. A range with one side blank is not checked.
    ''' </summary>
    Function Validaciones()
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            ' For branches, TextBox2 is the lower bound and TextBox1 the upper. Desde "13" with
            ' hasta "05" fails here.
            If Me.TextBox1.Text.Trim < Me.TextBox2.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                Call SeleccionaTexto(TextBox1)
                Return False
            End If
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La Fecha Desde debe ser menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            If Me.TextBox3.Text.Trim > Me.TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique....")
                Call SeleccionaTexto(TextBox4)
                Return False
            End If
        End If

        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
            If Me.TextBox6.Text.Trim < Me.TextBox5.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique....")
                Call SeleccionaTexto(TextBox6)
                Return False
            End If
        End If

        If Me.TextBox12.Text.Trim.Length <> 0 And Me.TextBox13.Text.Trim.Length <> 0 Then
            If Me.TextBox12.Text.Trim > Me.TextBox13.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique....")
                Call SeleccionaTexto(TextBox13)
                Return False
            End If
        End If

        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
            If Me.TextBox6.Text < Me.TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                TextBox6.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds condiciones from scratch. For each range it adds "&gt;=" when only the start is
    ''' filled, "&lt;=" when only the end is filled, and both when both are filled. For example,
    ''' provider start "P01" with an empty end adds " AND PR.NUMPROVEEDOR &gt;= 'P01' ". The aliases
    ''' PR, M, S, TC, C and L must match those in the query that receives the text.
    ''' </summary>
    Public Sub ArmarCondicion()
        condiciones = ""
        condicionesProv = ""
        condicionesLab = ""

        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones &= " AND PR.NUMPROVEEDOR >= '" & EscaparComillas(Me.TextBox3.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & EscaparComillas(Me.TextBox4.Text.Trim) & "' "
        End If
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
            condiciones &= " AND PR.NUMPROVEEDOR >= '" & EscaparComillas(Me.TextBox3.Text.Trim) & "' "
        End If
        If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones &= " AND PR.NUMPROVEEDOR <= '" & EscaparComillas(Me.TextBox4.Text.Trim) & "' "
        End If

        If Me.TextBox12.Text.Trim.Length <> 0 And Me.TextBox13.Text.Trim.Length <> 0 Then
            condiciones &= " AND M.NUMMONEDA >= '" & EscaparComillas(Me.TextBox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & EscaparComillas(Me.TextBox13.Text.Trim) & "' "
        End If
        If Me.TextBox12.Text.Trim.Length <> 0 And Me.TextBox13.Text.Trim.Length = 0 Then
            condiciones &= " AND M.NUMMONEDA >= '" & EscaparComillas(Me.TextBox12.Text.Trim) & "' "
        End If
        If Me.TextBox12.Text.Trim.Length = 0 And Me.TextBox13.Text.Trim.Length <> 0 Then
            condiciones &= " AND M.NUMMONEDA <= '" & EscaparComillas(Me.TextBox13.Text.Trim) & "' "
        End If

        ' The lower branch bound comes from TextBox2 and the upper from TextBox1, matching the
        ' Enter order.
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            condiciones &= " AND S.NUMSUCURSAL >= '" & EscaparComillas(Me.TextBox2.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(Me.TextBox1.Text.Trim) & "' "
        End If
        If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox1.Text.Trim.Length = 0 Then
            condiciones &= " AND S.NUMSUCURSAL >= '" & EscaparComillas(Me.TextBox2.Text.Trim) & "' "
        End If
        If Me.TextBox2.Text.Trim.Length = 0 And Me.TextBox1.Text.Trim.Length <> 0 Then
            condiciones &= " AND S.NUMSUCURSAL <= '" & EscaparComillas(Me.TextBox1.Text.Trim) & "' "
        End If

        If Me.TextBox11.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            condiciones &= " AND TC.NUMTIPOCOMPRO >= '" & EscaparComillas(Me.TextBox11.Text.Trim) & "' AND TC.NUMTIPOCOMPRO <= '" & EscaparComillas(Me.TextBox10.Text.Trim) & "' "
        End If
        If Me.TextBox11.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length = 0 Then
            condiciones &= " AND TC.NUMTIPOCOMPRO >= '" & EscaparComillas(Me.TextBox11.Text.Trim) & "' "
        End If
        If Me.TextBox11.Text.Trim.Length = 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            condiciones &= " AND TC.NUMTIPOCOMPRO <= '" & EscaparComillas(Me.TextBox10.Text.Trim) & "' "
        End If

        ' BETWEEN includes both ends, so purchases dated on either chosen day are kept.
        ' FechaCadena is cast to DATE by the database.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condiciones &= " AND C.FECHACOMPRA BETWEEN CAST('" & EscaparComillas(Me.Fecha1.FechaCadena) & "' AS DATE) AND CAST('" & EscaparComillas(Me.Fecha2.FechaCadena) & "' AS DATE) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condiciones &= " AND C.FECHACOMPRA >= CAST('" & EscaparComillas(Me.Fecha1.FechaCadena) & "' AS DATE) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condiciones &= " AND C.FECHACOMPRA <= CAST('" & EscaparComillas(Me.Fecha2.FechaCadena) & "' AS DATE) "
        End If

        ' The laboratory boxes test raw Length rather than the trimmed length, so the filter
        ' follows any text in them, while the value placed in SQL is trimmed.
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
            condiciones &= " AND L.NUMLABORATORIO >= '" & EscaparComillas(Me.TextBox5.Text.Trim) & "' AND L.NUMLABORATORIO <= '" & EscaparComillas(Me.TextBox6.Text.Trim) & "' "
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length = 0 Then
            condiciones &= " AND L.NUMLABORATORIO >= '" & EscaparComillas(Me.TextBox5.Text.Trim) & "' "
        End If
        If Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length <> 0 Then
            condiciones &= " AND L.NUMLABORATORIO <= '" & EscaparComillas(Me.TextBox6.Text.Trim) & "' "
        End If

        If Me.FlatRadioButton1.Checked <> True Then
            If Me.FlatRadioButton2.Checked = True Then
                condiciones &= " AND ISNULL(C.MODALIDADPAGO, 0) = 0"
            ElseIf Me.FlatRadioButton3.Checked = True Then
                condiciones &= " AND ISNULL(C.MODALIDADPAGO, 0) = 1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the report and shows it in a new VerInformes window, maximized and without the group
    ''' tree. The viewer is shown with Show, not as a dialog, so this form stays usable.
    ''' </summary>
    Sub infResumenComprasProvLab()
        Ver = New VerInformes
        Dim valueModalidad As Integer
        ' The modality passed to the report is coded 0 = all, 1 = Contado, 2 = Crédito. This
        ' differs from the 0/1 values ArmarCondicion writes into SQL.
        If Me.FlatRadioButton1.Checked Then
            valueModalidad = 0
        ElseIf Me.FlatRadioButton2.Checked Then
            valueModalidad = 1
        ElseIf Me.FlatRadioButton3.Checked Then
            valueModalidad = 2
        End If
        ' "Detallado" uses infComprasIVA and "Resumido" uses infResumenComprasProvLab. limpiar
        ' always checks one of the two.
        If Me.FlatRadioButton4.Checked Then
            reporte = New Reportes.infComprasIVA
        ElseIf Me.FlatRadioButton5.Checked Then
            reporte = New Reportes.infResumenComprasProvLab
        End If
        ' Besides condiciones, the report receives raw box texts, description labels, the currency
        ' code from Tag, the rate text and canDecimales. Fresh labels and a current rate are
        ' therefore needed before this call.
        reporte.SetDataSource(informe.infResumenComprasProvLab(Me.TextBox2.Text, Me.TextBox1.Text, Me.Label6.Text, Me.Label5.Text, Me.TextBox3.Text, Me.TextBox4.Text, Me.Label7.Text, Me.Label17.Text, Me.Fecha1.Text, Me.Fecha2.Text, Me.Label21.Text, Me.Label23.Text, Me.TextBox7.Tag, Me.TextBox7.Text, Me.Label15.Text, Me.TxtMoneda1.Text, Me.canDecimales, Me.condiciones, Me.Label24.Text, Me.Label19.Text, valueModalidad, Me.TextBox5.Text, Me.TextBox6.Text, Me.Label8.Text, Me.Label13.Text))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Start branch box. It uses the same key filter as the provider boxes. Enter moves to the end
    ''' branch, and '*' opens a SUCURSAL search that fills Tag, the number and Label6, or clears
    ''' them when nothing is chosen.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim fstring As Object
        fstring = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" + Chr(48) + Chr(49) + Chr(50) + Chr(51) + Chr(52) + Chr(53) + Chr(54) + Chr(55) + Chr(56) + Chr(57) + Chr(Keys.Back) + Chr(Keys.Enter) + Chr(32) + Chr(42)
        If InStr(CStr(fstring), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0 : TextBox2.Text = "" : Label6.Text = ""
            Else
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label6.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End branch box. Enter moves on to the start date.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim fstring As Object
        fstring = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" + Chr(48) + Chr(49) + Chr(50) + Chr(51) + Chr(52) + Chr(53) + Chr(54) + Chr(55) + Chr(56) + Chr(57) + Chr(Keys.Back) + Chr(Keys.Enter) + Chr(32) + Chr(42)
        If InStr(CStr(fstring), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox1.Tag = 0 : TextBox1.Text = "" : Label5.Text = ""
            Else
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An unknown branch number is cleared without taking focus back. A known one gets its trimmed
    ''' description.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, EmpCodigo) = 0 Then
                Label6.Text = ""
                Mensaje("Sucursal no esta definido")
                TextBox2.Text = ""
            Else
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, EmpCodigo)
            End If
        Else
            Label6.Text = ""
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox1.Text, EmpCodigo) = 0 Then
                Label5.Text = ""
                Mensaje("Sucursal no esta definido")
                TextBox1.Text = ""
            Else
                Label5.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", Me.TextBox1.Text, EmpCodigo)
            End If
        Else
            Label5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Start laboratory box. It filters keys against the shared StringCadena instead of the inline
    ''' list the other boxes use. After a '*' search, the number and description come straight from
    ''' Campo_numero_tablas and Campo_descripcion_tablas. If nothing was chosen (key 0), the box
    ''' keeps its previous contents.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' End laboratory box. Enter moves on to the report currency.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Setting e.Handled keeps the arrow key from also reaching the text box once focus has moved.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Shows the message descripcion_rango returns for this box and Label8. It then stores the
    ''' laboratory's CODLABORATORIO in Tag whenever the box is not empty.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label8, "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))
        If TextBox5.Text <> "" Then
            TextBox5.Tag = funcion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", TextBox5.Text, EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox5_Validated, for the end laboratory box and Label13.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))
        If TextBox6.Text <> "" Then
            TextBox6.Tag = funcion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", TextBox6.Text, EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Nothing runs on text change. Checks happen in the Validated handlers, once focus leaves the
    ''' box.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
End Class
End Namespace
