' A Windows Forms filter screen that gathers from/to ranges (branch, date, supplier, currency,
' voucher type, account, product, centre, category, warehouse) and runs a purchases report from
' them. On load it wires shared events, resets every filter, sets captions, applies saved window
' state and gradient colours from ElriVo.xml, and loads the default currency with today's rate.
' Each code box follows the same key protocol: Enter moves focus along a fixed chain, and '*'
' opens a lookup whose chosen key comes back in the shared Campo_clave_tablas, where 0 means
' nothing was picked. cmdMostrar runs Validaciones and, only when it returns True, ArmarCondicion
' and then infResumenIVA. Closing writes window state and the colour names held in Color1/Color2
' back to the same XML file.
Imports System.Drawing.Printing
Imports System.Diagnostics.Process
Imports System.Runtime.InteropServices
Imports Stock.Printing
Imports System.Xml

Imports System.ComponentModel
Imports System.IO
Imports Funcion.Funcion
Imports Stock.Ventas
Imports Stock.BaseDatos
Imports BaseDatos
Imports Stock.Informes
Imports Stock.Ajustes

Namespace Stock
Partial Public Class RangoCompraCuentaCosto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The colour names stored here are the values _Closing later writes to ElriVo.xml, so a colour
    ''' only persists if this event fired during the session.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, _
                                                                                    BottomRightColor.ColorChanged
        ' Refresh repaints the whole form so OnPaintBackground redraws the gradient with the new
        ' corner colour.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the client area in
    ''' place of the normal background. Any painting error is swallowed, and the brush is disposed
    ''' in Finally whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bgBrush As System.Drawing.Brush = Nothing
        Try
            bgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bgBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (bgBrush Is Nothing) Then

                bgBrush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize must repaint the whole client area;
    ''' otherwise the old gradient would stay in the unchanged parts.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies the saved window state and gradient colours from ElriVo.xml, found in the same
    ''' folder as the executing assembly. The file must exist and contain configuration/Usuario, or
    ''' this throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Asm As System.Reflection.Assembly
        Dim path As String
        Dim pathOnly As String
        Asm = System.Reflection.Assembly.GetExecutingAssembly
        path = Asm.Location
        pathOnly = path
        ' The settings file is looked up beside the running assembly, not in the current working
        ' directory.
        pathOnly = System.IO.Path.GetDirectoryName(path)
        Dim fic As New FileInfo(pathOnly + "\ElriVo.xml")
        ' Load the XML content to a new XmlDocument.
        Dim configXmlDoc As New System.Xml.XmlDocument()
        configXmlDoc.Load(fic.FullName)

        Dim child As XmlNode
        ' Only "add" children of configuration/Usuario are considered; other nodes, such as
        ' comments, are skipped. Each "add" needs a key attribute, because GetNamedItem returns
        ' Nothing for a missing attribute and reading .Value then throws.
        For Each child In configXmlDoc("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = "RangoResumenCompras" Then
                    ' Only the exact value "1" maximizes; "0" or any other text gives a normal
                    ' window.
                    If child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoResumenComprasColor1" Then
                    ' The colour is stored by name, matching how ColorChanged records
                    ' Color1/Color2, so a saved name such as "Red" round-trips through
                    ' Color.FromName.
                    Me.TopLeftColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoResumenComprasColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and colours back to ElriVo.xml. Only keys that already
    ''' exist in the file are updated; missing ones are not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Asm As System.Reflection.Assembly
        Dim path As String
        Dim pathOnly As String
        Asm = System.Reflection.Assembly.GetExecutingAssembly
        path = Asm.Location
        pathOnly = path
        pathOnly = System.IO.Path.GetDirectoryName(path)
        Dim fic As New FileInfo(pathOnly + "\ElriVo.xml")

        ' Load the XML content to a new XmlDocument.
        Dim configXmlDoc As New System.Xml.XmlDocument()
        configXmlDoc.Load(fic.FullName)

        Dim child As XmlNode
        ' The same lookup Configuraciones reads; only existing "add" entries with a matching key
        ' are rewritten.
        For Each child In configXmlDoc("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = "RangoResumenCompras" Then
                    ' Minimized is treated like Normal and saved as "0", so the form can reopen
                    ' maximized or normal but never minimized.
                    If Me.WindowState = FormWindowState.Maximized Then
                        child.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        child.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoResumenComprasColor1" Then
                    ' The value comes from the Color1 field set in ColorChanged, not from the
                    ' colour control itself.
                    child.Attributes.GetNamedItem("value").Value = Color1
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoResumenComprasColor2" Then
                    child.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The file is written only after the loop finishes. An exception before this point leaves
        ' the file on disk unchanged.
        configXmlDoc.Save(fic.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Esc (character 27). It is attached in Texto through AddHandler rather
    ''' than a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim escape As Short
        escape = Asc(e.KeyChar)

        If escape = 27 Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions for labels, the radio-button groups and the two button tooltips,
    ''' and hooks Esc-to-close on the form's KeyPress.
    ''' </summary>
    Public Sub Texto()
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
        Label27.Text = "Desde Cuenta"
        Label29.Text = "Hasta Cuenta"
        Label9.Text = "Desde Producto"
        Label13.Text = "Hasta Producto"
        Label33.Text = "Desde Centro"
        Label31.Text = "Hasta Centro"
        Label35.Text = "Desde Rubro"
        Label37.Text = "Hasta Rubro"
        Label38.Text = "Desde Depósito"
        Label39.Text = "Hasta Depósito"
        GroupBox1.Text = "Compra"
        FlatRadioButton1.Text = "Todos"
        FlatRadioButton2.Text = "Contado"
        FlatRadioButton3.Text = "Crédito"
        GroupBox2.Text = "Tipo"
        FlatRadioButton4.Text = "Diario"
        FlatRadioButton5.Text = "Mensual"
        GroupBox3.Text = "Formato"
        FlatRadioButton6.Text = "Detallado"
        FlatRadioButton7.Text = "Resumido"

        GroupBox4.Text = "Anual"
        FlatRadioButton8.Text = "Detallado"
        FlatRadioButton9.Text = "Resumido"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

        AddHandler MyBase.KeyPress, New KeyPressEventHandler(AddressOf Salir)

    End Sub
    Public Sub limpiar()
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
        Label7.Text = ""
        Label17.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label15.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label24.Text = ""
        Label19.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        Label32.Text = ""
        Label30.Text = ""
        Label34.Text = ""
        Label36.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        ' The account range controls are cleared through their own Reset property instead of Text.
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label8.Text = ""
        Label28.Text = ""
        Label10.Text = ""
        Label18.Text = ""
        Label40.Text = ""
        Label41.Text = ""
        ' MonedaPredeterminada already ends by calling MonedaCotizacion, so the rate lookup runs
        ' twice here.
        MonedaPredeterminada()
        MonedaCotizacion()
        TextBox2.Focus()
        FlatRadioButton1.Checked = True
        FlatRadioButton4.Checked = True
        FlatRadioButton7.Checked = True
        FlatRadioButton8.Checked = False
        FlatRadioButton9.Checked = False
        MonthCalendar1.Visible = False
        ' These shared counters are reset together with the annual radio buttons they sit beside.
        anualdetallado = 0
        anualresumen = 0
        f1 = 0
        f2 = 0
    End Sub
    ''' <summary>
    ''' Fills TextBox7 (visible currency number), its Tag (internal CODMONEDA key) and Label15
    ''' (description) from the company's default currency, chosen by the PRIORIDAD column. Bindings
    ''' show the first row of the returned table.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim d As New DataSet
            d = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Old bindings must be cleared first, because binding the same property twice throws,
            ' and this method runs more than once per session.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", d, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", d, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", d, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch

        Finally
            ' The check runs in Finally, so the warning also appears when the lookup threw and
            ' left the box empty.
            If TextBox7.Text = "" Then
                Dim resultado As String
                resultado = "No existe una moneda predeterminada, por favor ingrese una"
                Principal.Mensaje(resultado)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads today's purchase rate (Cotizacion1Compra) for the currency whose key is in
    ''' TextBox7.Tag into TxtMoneda1. The binding is added and removed at once, so the text keeps
    ''' the fetched value but later row changes no longer update it.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim d As New DataSet
            d = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox7.Tag), Now.ToShortDateString)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", d, "Table.Cotizacion1Compra"))
            TxtMoneda1.DataBindings.Clear()
            ' The Decimal conversion throws on empty or non-numeric text. That jumps to Catch,
            ' skips TextoSQL, and lets Finally report the missing rate.
            Dim a As Decimal = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)


        Catch ex As Exception

        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Dim resultado As String
                resultado = "No existe una cotización cargada para la fecha " & Now.ToShortDateString & " , por favor ingrese una"
                Principal.Mensaje(resultado)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Picks how many decimals amounts use for the selected currency. If the currency's DECIMALES
    ''' column reads "0", canDecimales becomes 0. Any other value uses the global
    ''' Principal.CANDECIMALESIMPORTE, for example 2.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, Principal.EmpCodigo) = "0" Then
            canDecimales = 0
        Else : canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole text and focuses the box, so the next keystroke replaces the old value.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub
    ''' <summary>
    ''' limpiar already loads the default currency. MonedaPredeterminada runs again after
    ''' Configuraciones so the currency and rate are loaded last, after the saved window settings
    ''' are applied.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        limpiar()
        Texto()
        Configuraciones()
        MonedaPredeterminada()
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Nothing is built or shown unless Validaciones returns True. ArmarCondicion must run before
    ''' infResumenIVA.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infResumenIVA()
        End If
    End Sub
    Private Sub cmdlimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub
    ''' <summary>
    ''' Key filter for a supplier code: only letters (including ñ and accented vowels), digits, /
    ''' &amp; # @, space, '*', Backspace and Enter pass. Anything else, for example '-', is not
    ''' found by InStr, so buscar becomes 0 and the key is swallowed. Enter moves to TextBox4, and
    ''' '*' opens the supplier lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim buscar As Short
        Dim pos As Short
        Dim acepta As Object
        buscar = Asc(e.KeyChar)
        acepta = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " *"
        pos = InStr(acepta, Chr(buscar))
        If pos = 0 Then
            buscar = 0
        Else
            If buscar = 13 Then

                TextBox4.Focus()
            End If
        End If
        If buscar = 42 Then
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "", "", 0, "100")
            ' A key of 0 means the lookup was cancelled, so the code, its Tag and the name label
            ' are all cleared rather than left stale.
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label7.Text = ""
            Else
                ' Tag keeps the internal CODPROVEEDOR key, while Text shows the user-facing
                ' NUMPROVEEDOR. For example, key 57 might display as number 1203, with the full
                ' name in Label7.
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, Principal.EmpCodigo)
                Label7.Text = Principal.funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            ' Setting buscar to 0 marks the '*' as handled, so it never appears in the text box.
            buscar = 0
        End If
        If buscar = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Generic lookup: it publishes the table and column names through Principal's shared fields,
    ''' then opens BuscadoresGrilla modally. Campo_clave_tablas is reset to 0 first, so closing the
    ''' dialog without OK leaves 0, which callers treat as "nothing chosen".
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim BuscaGrilla As New BuscadoresGrilla
        Dim func As New Funcion.Funcion
        Campo_clave_tablas = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        BuscaGrilla.Text = nombre_tabla

        BuscaGrilla.ShowDialog()
        If BuscaGrilla.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultadoBusqueda As parametros = BuscaGrilla.ResultadoBusqueda
            Campo_clave_tablas = resultadoBusqueda.CodBuscar
        End If
        ' ShowDialog does not dispose the form when it closes, so it is disposed here after its
        ' result has been read.
        BuscaGrilla.Dispose()


    End Sub
    ''' <summary>
    ''' The same filter and lookup as TextBox3, for the other end of the supplier range. Enter
    ''' continues to TextBox12, the first currency-range box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim buscar As Short
        Dim pos As Short
        Dim acepta As Object
        buscar = Asc(e.KeyChar)
        acepta = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " *"
        pos = InStr(acepta, Chr(buscar))
        If pos = 0 Then
            buscar = 0
        Else
            If buscar = 13 Then

                TextBox12.Focus()
            End If
        End If
        If buscar = 42 Then
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then
                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label17.Text = ""
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Principal.funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, Principal.EmpCodigo)
                Label17.Text = Principal.funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            buscar = 0
        End If
        If buscar = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The report currency has no character filter. Enter moves to the rate box, and '*' looks up a
    ''' currency and fills its number, key (Tag) and description. The rate in TxtMoneda1 is not
    ''' reloaded here.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress


        Dim buscar As Short

        buscar = Asc(e.KeyChar)

        If buscar = 13 Then
            TxtMoneda1.Focus()


        End If
        If buscar = 42 Then

            ' Unlike TextBox3 and TextBox4, this box has no character filter; only '*' is
            ' suppressed, through buscar = 0 after the lookup.
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label15.Text = ""
            Else
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
                Label15.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            buscar = 0
        End If

        If buscar = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Enter moves to the end date. '*' shows the date control's own Mensaje text through
    ''' Principal.Mensaje; e.Handled is not set, so the key still reaches the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim buscar As Short

        buscar = Asc(e.KeyChar)

        If buscar = 13 Then
            Fecha2.Focus()


        End If
        If buscar = 42 Then
            Dim resultado As String

            resultado = Fecha1.Mensaje
            Principal.Mensaje(resultado)

        End If

    End Sub

    ''' <summary>
    ''' Enter continues the focus chain into the voucher-type boxes at TextBox11.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim buscar As Short

        buscar = Asc(e.KeyChar)

        If buscar = 13 Then
            TextBox11.Focus()


        End If
        If buscar = 42 Then
            Dim resultado As String

            resultado = Fecha2.Mensaje
            Principal.Mensaje(resultado)

        End If
    End Sub
    ''' <summary>
    ''' Voucher-type lookup on TIPOCOMPROBANTE. Enter moves on to the supplier range (TextBox3),
    ''' continuing the chain Fecha2 → TextBox11 → TextBox10 → TextBox3 → TextBox4.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress


        Dim buscar As Short

        buscar = Asc(e.KeyChar)

        If buscar = 13 Then
            TextBox3.Focus()

        End If
        If buscar = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' As with the other lookups, a 0 result clears the code, its Tag and the description
            ' label.
            If Campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label19.Text = ""
            Else
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label19.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            buscar = 0
        End If

        If buscar = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' The same voucher-type lookup as TextBox10 with its own label. Enter moves to TextBox10.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress


        Dim buscar As Short

        buscar = Asc(e.KeyChar)

        If buscar = 13 Then
            TextBox10.Focus()

        End If
        If buscar = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label24.Text = ""
            Else
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label24.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            buscar = 0
        End If

        If buscar = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Start of the currency range. Enter moves to TextBox13, and '*' runs the MONEDA lookup.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim buscar As Short

        buscar = Asc(e.KeyChar)

        If buscar = 13 Then

            TextBox13.Focus()

        End If
        If buscar = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then

                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label21.Text = ""
            Else
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
                Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            buscar = 0
        End If

        If buscar = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' End of the currency range. Enter hands focus to the account range (TxtConta1).
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress


        Dim buscar As Short

        buscar = Asc(e.KeyChar)

        If buscar = 13 Then

            TxtConta1.Focus()

        End If
        If buscar = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then

                TextBox13.Tag = 0
                TextBox13.Text = ""
                Label23.Text = ""
            Else
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
                Label23.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            buscar = 0
        End If

        If buscar = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Enter jumps from the rate straight to the show button. No characters are filtered here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short

        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            cmdMostrar.Focus()


        End If

        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Start of the branch range and the first field focused on load. It uses the same character
    ''' filter as the supplier boxes, Enter moves to TextBox1, and '*' looks up SUCURSAL.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim buscar As Short
        Dim pos As Short
        Dim acepta As Object
        buscar = Asc(e.KeyChar)
        acepta = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " *"
        pos = InStr(acepta, Chr(buscar))
        If pos = 0 Then
            buscar = 0
        Else
            If buscar = 13 Then

                TextBox1.Focus()
            End If
        End If
        If buscar = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label6.Text = ""
            Else
                ' Tag keeps CODSUCURSAL for building the filter, while Text shows NUMSUCURSAL and
                ' Label6 the branch name.
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                Label6.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            buscar = 0
        End If
        If buscar = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' End of the branch range. Enter moves to TextBox16, and '*' fills TextBox1, its Tag and
    ''' Label5 from the branch lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim buscar As Short
        Dim pos As Short
        Dim acepta As Object
        buscar = Asc(e.KeyChar)
        acepta = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " *"
        pos = InStr(acepta, Chr(buscar))
        If pos = 0 Then
            buscar = 0
        Else
            If buscar = 13 Then

                TextBox16.Focus()
            End If
        End If
        If buscar = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label5.Text = ""
            Else
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                Label5.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            buscar = 0
        End If
        ' Rejected characters and the consumed '*' both reach this point with buscar = 0 and are
        ' dropped.
        If buscar = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
