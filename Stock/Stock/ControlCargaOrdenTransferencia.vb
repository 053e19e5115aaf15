' Collects filter ranges for a transfer-order report (origin branch, destination branch, voucher
' type, order number, order date), plus the report currency and its exchange rate. It checks them
' and turns them into a SQL condition string. Pressing '*' in a field opens the
' Buscar_Tabla_Ultimo lookup, which returns its choice through the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values. On load the form styles its controls,
' clears the fields and loads the default currency with its rate, then reads its window state and
' gradient colours from ElriVo.xml; closing writes them back. cmdMostrar runs Validaciones, then
' ArmarCondicion, then ControlCargaTransferencia. Text compare mode makes the "desde > hasta"
' string tests and the InStr key filters below ignore case.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports SentInformes

Namespace stock
Partial Public Class ControlCargaOrdenTransferencia
    Inherits System.Windows.Forms.Form
    Private SentInformes As New SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    Private condiciones As String = ""
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    Private moneda_informe As Long = 0
    ''' <summary>
    ''' Mirrors CheckBox1, which Texto hides, so it stays False unless that box is shown and
    ''' checked.
    ''' </summary>
    Private fecha_ingreso As Boolean = False
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet, DsMover As New DataSet
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Set by DecimalMoneda: 0 when the chosen currency's DECIMALES column reads "0", otherwise
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private canDecimales As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The Refresh repaints the whole gradient whenever either end colour changes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' The colour names are kept so the Closing handler can write them back to ElriVo.xml.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the form background as a diagonal gradient from TopLeftColor to BottomRightColor
    ''' across the client area. The empty Catch skips painting when the brush cannot be built, for
    ''' example when a minimized form has a zero-size client rectangle, which LinearGradientBrush
    ''' rejects. The Finally block disposes the brush in every case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush = Nothing
        Try
            br = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize must repaint all of it, not only the
    ''' newly exposed strip.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies this form's settings
    ''' from the "add" entries under configuration/Usuario. The key ControlCargaTransferencia sets
    ''' maximized ("1") or normal; the two Color keys set the gradient ends. Keys it does not match
    ''' are ignored, and a missing file or node makes Load throw.
    ''' </summary>
    Sub Configuraciones()
        Dim strAssemblyLocation As String = Reflection.Assembly.GetExecutingAssembly.Location
        Dim AssemblyPath As String = strAssemblyLocation
        AssemblyPath = System.IO.Path.GetDirectoryName(strAssemblyLocation)
        Dim fi As FileInfo = New FileInfo(AssemblyPath + "\ElriVo.xml")
        Dim xmlDoc As XmlDocument = New XmlDocument
        xmlDoc.Load(fi.FullName)
        Dim _Configuraciones As XmlNode

        For Each _Configuraciones In xmlDoc.Item("configuration").Item("Usuario")
            If _Configuraciones.Name = "add" Then
                If _Configuraciones.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    ' Any value other than "1", including "0" or empty, gives a normal window.
                    If _Configuraciones.Attributes.GetNamedItem("value").Value = "1" Then Me.WindowState = FormWindowState.Maximized Else WindowState = FormWindowState.Normal
                End If
                If _Configuraciones.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    ' AColor reads a custom colour's hex ARGB name; another name it does not know
                    ' gives a colour with ARGB value 0, which paints that end of the gradient.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(_Configuraciones.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If _Configuraciones.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(_Configuraciones.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and the last colour names back into the same "add" entries
    ''' that Configuraciones reads, then saves the file. Only entries already in the file are
    ''' updated; none are created.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim strAssemblyLocation As String = Reflection.Assembly.GetExecutingAssembly.Location
        Dim AssemblyPath As String = strAssemblyLocation
        AssemblyPath = System.IO.Path.GetDirectoryName(strAssemblyLocation)
        Dim fi As FileInfo = New FileInfo(AssemblyPath + "\ElriVo.xml")
        Dim xmlDoc As XmlDocument = New XmlDocument
        xmlDoc.Load(fi.FullName)
        Dim _Configuraciones As XmlNode
        For Each _Configuraciones In xmlDoc.Item("configuration").Item("Usuario")
            If _Configuraciones.Name = "add" Then
                If _Configuraciones.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    If WindowState = FormWindowState.Maximized Then _Configuraciones.Attributes.GetNamedItem("value").Value = "1" Else _Configuraciones.Attributes.GetNamedItem("value").Value = "0"
                End If
                ' Color1 and Color2 hold whatever the last ColorChanged stored, so the colour
                ' names saved here come from that handler.
                If _Configuraciones.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then _Configuraciones.Attributes.GetNamedItem("value").Value = Color1
                If _Configuraciones.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then _Configuraciones.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        xmlDoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Hooks Salir to the given control and to each of its direct children so Escape closes the
    ''' form, and sets the font and colour of those children by exact type name. Controls nested
    ''' inside a GroupBox or panel are not visited; only the container itself is. A subclass whose
    ''' type name differs from the listed names keeps its own look.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim ctrl As System.Windows.Forms.Control
        Dim fFormatController As New Funcion.Funcion
        Dim tamanoFuente As Single
        Dim tamanoFuente2 As Single
        Dim tamanoFuente3 As Single
        Dim tamanoFuente4 As Single
        ' Each font size is the global size plus 0.25 point; a TAMANO1 of 8, for example, gives
        ' 8.25 pt.
        tamanoFuente = CDbl(TAMANO1) + 0.25
        tamanoFuente2 = CDbl(TAMANO2) + 0.25
        tamanoFuente3 = CDbl(TAMANO3) + 0.25
        tamanoFuente4 = CDbl(TAMANO4) + 0.25
        AddHandler elControl.KeyPress, AddressOf Me.Salir
        For Each ctrl In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Me.Salir

            ' Inputs (TextBox, RadioButton, TxtConta, ComboBox) share size 1 and CONCOLOR1. Labels
            ' and group boxes use size 2 and CONCOLOR2, check boxes use size 1 with CONCOLOR4, and
            ' buttons use size 3 with CONCOLOR3.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(fFormatController.ColorRed(CONCOLOR1), Byte), CType(fFormatController.ColorGreen(CONCOLOR1), Byte), CType(fFormatController.ColorBlue(CONCOLOR1), Byte))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(fFormatController.ColorRed(CONCOLOR2), Byte), CType(fFormatController.ColorGreen(CONCOLOR2), Byte), CType(fFormatController.ColorBlue(CONCOLOR2), Byte))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(fFormatController.ColorRed(CONCOLOR4), Byte), CType(fFormatController.ColorGreen(CONCOLOR4), Byte), CType(fFormatController.ColorBlue(CONCOLOR4), Byte))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(fFormatController.ColorRed(CONCOLOR3), Byte), CType(fFormatController.ColorGreen(CONCOLOR3), Byte), CType(fFormatController.ColorBlue(CONCOLOR3), Byte))
            End If
        Next
    End Sub

    ''' <summary>
    ''' KeyPress hook added by AsignarEventos: character 27 (Escape) closes the form, and any other
    ''' key passes through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Shows text in the fading WinPopup1 box. A value of "0" is skipped, so the results of the
    ''' sentFuncion checks can be passed in directly, and a result of "0" shows nothing.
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
    ''' Empties the range fields and their description labels, then restores defaults: today's date
    ''' in the hasta-date box, the default currency and its rate, and a zero lookup key.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        Label23.Text = ""
        Label25.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label35.Text = ""
        Label37.Text = ""
        ' The hasta date must be set before MonedaPredeterminada, because MonedaCotizacion looks
        ' up the rate for the date in TextBox16.
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        ' Clearing the shared lookup key means a stale key from an earlier search is not read as a
        ' new choice.
        Campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips. It also hides CheckBox1, so fecha_ingreso keeps its
    ''' False default.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
        Label15.Text = "Desde Sucursal Destino"
        Label10.Text = "Hasta Sucursal Destino"
        Label2.Text = "Desde Tipo Comprobante"
        Label4.Text = "Hasta Tipo Comprobante"
        Label6.Text = "Desde Nro Comprobante"
        Label5.Text = "Hasta Nro Comprobante"
        Label8.Text = "Desde Fecha Orden"
        Label7.Text = "Hasta Fecha Orden"
        Label11.Text = "Moneda Informe"
        Label14.Text = "Cotizacion"
        CheckBox3.Text = "TODOS"
        CheckBox1.Text = "FECHA INGRESO"
        CheckBox1.Visible = False
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Styling comes first so every control, including those Limpiar fills, gets its font.
    ''' Configuraciones runs last and overrides the designer's window state and colours.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        cmdMostrar.Focus()

    End Sub


    ''' <summary>
    ''' Publishes the table and column names through the shared ...Bus values, then shows
    ''' BuscarCodigo as a modal dialog. Only on OK does the chosen CodBuscar go into
    ''' Campo_clave_tablas; on cancel it stays 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Long = 0)
        Dim BuscarCodigo As New BuscarCodigo
        Dim fu As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = BuscarCodigo.ResultadoBusqueda

            Campo_clave_tablas = result.CodBuscar
        End If
        BuscarCodigo.Dispose()
    End Sub
    ''' <summary>
    ''' The KeyPress handlers for the range fields share one pattern. Enter moves to the next field.
    ''' '*' (42) opens a lookup on the matching table and, if a row was picked, puts its key in Tag,
    ''' its number in Text and its description in the paired label. Setting KeyAscii to 0 then marks
    ''' the key handled, so the '*' itself never reaches the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key is the only sign that the lookup returned a row; a cancelled lookup
            ' leaves the field as it was.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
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

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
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
            ' The transfer lookup shows the transfer date as its description, converted to text
            ' with SQL Server style 103 (dd/mm/yyyy).
            Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Transferencia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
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
            Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Transferencia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label35.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        ' Only slashes, digits, '*', Backspace, Enter and space get through; any other key is
        ' zeroed and swallowed.
        Dim values As Object = "/0123456789*" & vbBack & vbCr & " "
        If InStr(values, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        ' '*' fills in today's date and is swallowed instead of typed.
        If KeyAscii = 42 Then
            Mensaje("Fecha de hoy cargada como fecha desde")
            TextBox15.Text = Now.ToShortDateString
            KeyAscii = 0
        End If
        ' Adds the slash before a digit typed when the trimmed text is 2 or 5 characters long.
        ' Typing 15032024 builds "15" → "15/0" → "15/03" → "15/03/2" → "15/03/2024".
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox15.Text.Trim.Length = 2 Or TextBox15.Text.Trim.Length = 5 Then
                TextBox15.AppendText("/")
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same filter and auto-slash as the desde-date box. Enter and the Down arrow move on to the
    ''' currency field, and '*' loads today as the hasta date.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        Dim values As Object = "/0123456789*" & vbBack & vbCr & " "
        If InStr(values, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox16.Text.Trim.Length = 2 Or TextBox16.Text.Trim.Length = 5 Then
                TextBox16.AppendText("/")
            End If
        End If
        If KeyAscii = 42 Then
            Mensaje("Fecha de hoy cargada como fecha hasta")
            TextBox16.Text = Now.ToShortDateString
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The currency field accepts letters (including Spanish accents and ñ), digits, / & # @,
        ' space and '*'; other keys are swallowed. The Enter and '*' actions run only for accepted
        ' keys.
        Dim values As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(values, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox13.Tag = Campo_clave_tablas
                    TextBox13.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Enter here moves to cmdMostrar; the key is not marked handled.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The Up and Down arrows move focus through a closed loop of fields: 1 → 2 → 5 → 6 → 3 → 4 →
    ''' 11 → 12 → 15 → 16 → 13 → TxtMoneda1 → back to 1.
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
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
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
    ''' The condition is built only after every check passes, so ControlCargaTransferencia never
    ''' sees a half-validated set of ranges.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ControlCargaTransferencia()
        End If
    End Sub

    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            ' Origin branch, voucher type and order number go through armar_condiciones_informe.
            ' The destination branch range on SD.NUMSUCURSAL is built inline with the same
            ' both/from-only/to-only cases.
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "SO.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
            If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
                ' Single quotes are doubled so the text stays inside the SQL literal; From "3" and
                ' To "" give "AND SD.NUMSUCURSAL >= '3' ".
                condiciones = condiciones & "AND SD.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND SD.NUMSUCURSAL <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND SD.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND SD.NUMSUCURSAL <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            End If
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "T.NUMTIPOCOMPRO", TextBox3, TextBox4, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "TRA.NUMORDEN", TextBox11, TextBox12, 10, 0)
            ' The date texts go into CAST(... AS DATETIME) as they are. Validaciones has already
            ' rewritten them from CDate, so the server must read them in the same date format.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TRA.FECHA BETWEEN CAST('" & TextBox15.Text.Trim & "' AS DATETIME) AND CAST('" & TextBox16.Text.Trim & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND TRA.FECHA >= CAST('" & TextBox15.Text.Trim & "'AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TRA.FECHA <= CAST('" & TextBox16.Text.Trim & "' AS DATETIME) "
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and focusing the field to
    ''' fix. It checks the four desde/hasta pairs, then the dates, then that a currency and a rate
    ''' are present.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The pair is compared as text, not as numbers: desde "9" with hasta "10" counts as
            ' desde greater and is rejected.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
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
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        ' A date that parses is written back as the CDate result, so later code and ArmarCondicion
        ' use its normalized text. A date that fails to parse stops validation with its own
        ' message.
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
        ' A rate is required only once a currency is present; if the currency is empty, that
        ' message is shown first.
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
    ''' When a range field loses focus, descripcion_rango fills its label from the table, and
    ''' validacion_rango_informe checks the pair; each result goes through Mensaje, which drops "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label19, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label31, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label23, "NUMTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label35, "NUMTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    ''' <summary>
    ''' Normalizes the desde date on leaving the field and warns when it falls after the hasta date.
    ''' A parse failure is caught, reported, and focus is sent back; an empty box is left alone.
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

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    ' IsDate guards the desde text here, so an unparsable desde date does not land
                    ' in this handler's parse-error message.
                    If IsDate(TextBox15.Text) AndAlso CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If


            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try

        Else
            ' Leaving the hasta date empty fills it with today, so MonedaCotizacion and the date
            ' range always have an end date.
            TextBox16.Text = Now.ToShortDateString

        End If

    End Sub
    ''' <summary>
    ''' After the currency code is checked, a filled code reloads its decimals and the exchange rate
    ''' for the hasta date. An emptied code falls back to the default currency.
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
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            fecha_ingreso = True
        Else
            fecha_ingreso = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the default currency (ordered by PRIORIDAD) and binds its number, key and description
    ''' to TextBox13, its Tag and Label9. The bindings stay in place, and the matching decimals and
    ''' rate load next. Any error is swallowed, and an empty currency box then gets a prompt.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsPredeterminada As DataSet = New DataSet
            dsPredeterminada = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings are cleared first; adding a second binding on the same property would
            ' throw.
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()

            Label9.DataBindings.Add(New Binding("Text", dsPredeterminada, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", dsPredeterminada, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", dsPredeterminada, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the rate for the currency key in TextBox13.Tag on the date in TextBox16, then puts
    ''' Cotizacion1Venta into TxtMoneda1. An error is shown in full in a message box, and an empty
    ''' result asks the user to enter a rate.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsMoneda As DataSet = New DataSet
            dsMoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies the value into the box, and clearing it straight away
            ' leaves that value as plain text, no longer tied to the dataset.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two decimal counts. TxtMoneda1 takes 0 or CANDECIMALESIMPORTE from the company setting
    ''' DecimalPrincipal, and canDecimales takes them from the selected currency's DECIMALES column.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox5_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' TextBox5 and TextBox6 hold the destination branch range. They use the same '*' lookup on
    ''' SUCURSAL, with Enter moving on (TextBox6 passes to TextBox3).
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same label fill and range check as the origin branches, applied to the destination pair
    ''' TextBox5/TextBox6.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label13, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label12, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

End Class
End Namespace
