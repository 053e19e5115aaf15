' Collects range criteria for a report over sales records (branch, sale date, sale number,
' document type, seller and customer category), plus a report currency and its exchange rate, and
' turns them into an SQL condition string. Load styles the direct child controls, clears the
' fields, sets captions and then reads window state and gradient colours from ElriVo.xml beside
' the assembly; the Closing handler writes those three settings back to the same file. Key
' handlers move focus with Enter and the arrow keys and react to '*', either by filling in today
' in the date fields or by running a lookup, after which they read the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values. Validated handlers fill the description
' label beside each code and report problems through Mensaje. The Mostrar button runs
' Validaciones, then ArmarCondiciones to rebuild condiciones, then ControlComprobantes.
Option Compare Text
Imports System.Drawing
Imports System.Reflection
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml
Namespace stock
Partial Public Class RangoControlDocumentos

    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper instance used by every Validated handler and by the currency methods;
    ''' AsignarEventos, BuscarCodigo and Buscar_tabla each declare a local of the same name that
    ''' hides it inside those methods.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Rebuilt from empty by ArmarCondiciones on each Mostrar click. Every piece added begins with
    ''' AND, so the text can only follow some other predicate. It stays empty when CheckBox3 is
    ''' checked or when no range field is filled.
    ''' </summary>
    Dim condiciones As String = ""
    Dim titulo As Long
    ''' <summary>
    ''' Set only by DecimalMoneda: 0 when the selected currency's DECIMALES lookup returns "0",
    ''' otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Filled in ColorChanged and again in the closing handler, which writes these names back to the
    ''' file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Color.Name gives the known name for named colours, and Color.FromName in Configuraciones
    ''' turns that name back into the colour. For any other colour, Name gives a hex string that
    ''' FromName does not map back, so Funcion.AColor reads it as an ARGB value.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints at once, so OnPaintBackground redraws the gradient with the picker's
        ' new colour before the names are stored.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal linear gradient from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right, in place of the plain BackColor
    ''' fill. A client rectangle with zero width or height, as when the form is minimized, makes the
    ''' LinearGradientBrush constructor throw; the empty Catch lets that paint pass end without
    ''' drawing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The brush wraps a GDI+ object, so it is disposed on every paint, including when
            ' FillRectangle throws.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is laid out over the whole ClientRectangle, so a resize changes every pixel; a
    ''' full Refresh makes the form repaint all of it rather than only the newly exposed strip.
    ''' </summary>
    Private Sub RangoControlDocumentos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. A missing file, or a missing
    ''' configuration or Usuario element, makes this method throw. It is called from Load with no
    ''' handling.
    ''' </summary>
    Sub Configuraciones()
        Dim Ensamblado As [Assembly] = Assembly.GetExecutingAssembly()
        Dim DirEjecucion As String = Ensamblado.Location
        Dim RutaAcceso As String
        RutaAcceso = DirEjecucion
        ' Only the folder is kept; the file name is appended below with a backslash.
        RutaAcceso = Path.GetDirectoryName(DirEjecucion)
        Dim archi As New FileInfo(RutaAcceso & "\ElriVo.xml")
        Dim node As XmlNode
        Dim xmldoc As New XmlDocument
        ' With no resolver, loading does not fetch external resources such as a referenced DTD.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(archi.FullName)
        ' Walks the child nodes of configuration/Usuario. Nodes not named add, such as comments,
        ' are passed over. An add element without a key attribute makes GetNamedItem return
        ' Nothing, and the .Value access then throws. If a key appears twice, the later entry
        ' wins.
        For Each node In xmldoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoControlDocumentos" Then
                    ' Only the text "1" maximizes. Any other value, including "0", gives a normal
                    ' window, so a minimized state is never restored.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoControlDocumentosColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoControlDocumentosColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reloads ElriVo.xml, overwrites the value attribute of the same
    ''' three add keys and saves the file. A key absent from the file is not created, so that
    ''' setting is simply not saved. e.Cancel is never set, and an exception from the file access
    ''' escapes this handler.
    ''' </summary>
    Private Sub RangoControlDocumentos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As [Assembly] = Assembly.GetExecutingAssembly()
        Dim DirEjecucion As String = Ensamblado.Location
        Dim RutaAcceso As String

        RutaAcceso = DirEjecucion
        RutaAcceso = Path.GetDirectoryName(DirEjecucion)
        Dim archi As New FileInfo(RutaAcceso & "\ElriVo.xml")
        ' Read again here so the current picker colours are saved even when ColorChanged never ran
        ' in this session.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        Dim node As XmlNode
        Dim xmldoc As New XmlDocument
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(archi.FullName)
        For Each node In xmldoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoControlDocumentos" Then
                    ' Minimized and Normal both store "0", and Configuraciones turns that back
                    ' into Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoControlDocumentosColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoControlDocumentosColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole loaded document, so every other entry in the file is written back
        ' unchanged.
        xmldoc.Save(archi.FullName)
    End Sub
    ''' <summary>
    ''' Styles and hooks up only the direct children of elControl. It does not recurse, so controls
    ''' placed inside a GroupBox or panel keep their designer font and colour and get no Escape
    ''' handler. Types are matched by the text of GetType().Name: under Option Compare Text the
    ''' match ignores case, but a subclass with a different class name is not matched. It is called
    ''' once, from Load; each further call would attach Salir to every KeyPress again.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        ' Each configured size gets a quarter point added; with TAMANO1 at 8, for example, text
        ' boxes are drawn at 8.25 points.
        Dim T1 As Single = TAMANO1 + 0.25
        Dim T2 As Single = TAMANO2 + 0.25
        Dim T3 As Single = TAMANO3 + 0.25
        Dim T4 As Single = TAMANO4 + 0.25
        For Each VALOR As Control In elControl.Controls
            ' Every direct child gets Salir whatever its type, so Escape closes the form from any
            ' of them.
            AddHandler VALOR.KeyPress, AddressOf Salir
            ' TxtMoneda matches both this block and the one further down. The later block runs
            ' last, so a TxtMoneda ends up with size T3 and CONCOLOR3.
            If VALOR.GetType().Name = "TextBox" Or VALOR.GetType().Name = "RadioButton" Or VALOR.GetType().Name = "TxtConta" Or VALOR.GetType().Name = "ComboBox" Or VALOR.GetType().Name = "TxtMoneda" Then
                VALOR.Font = New System.Drawing.Font("Microsoft Sans Serif", T1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each channel from ColorRed, ColorGreen or ColorBlue is converted to Byte, which
                ' throws an OverflowException for a value outside 0 to 255. FromArgb with three
                ' arguments gives a fully opaque colour.
                VALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If VALOR.GetType().Name = "Label" Or VALOR.GetType().Name = "GroupBox" Then
                VALOR.Font = New System.Drawing.Font("Microsoft Sans Serif", T2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                VALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If VALOR.GetType().Name = "CheckBox" Then
                VALOR.Font = New System.Drawing.Font("Microsoft Sans Serif", T1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                VALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            ' Buttons use the third size with CONCOLOR3. The CheckBox block above uses the first
            ' size with CONCOLOR4, and labels and group boxes use the second size with CONCOLOR2.
            If VALOR.GetType().Name = "Button" Then
                VALOR.Font = New System.Drawing.Font("Microsoft Sans Serif", T3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                VALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
            If VALOR.GetType().Name = "TxtMoneda" Then
                VALOR.Font = New System.Drawing.Font("Microsoft Sans Serif", T3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                VALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape. The control's own KeyPress handler, where one exists, also
        ' runs for the same key.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" means nothing to report, so the Funcion results passed in below can be
        ' forwarded unchecked. Any other text, an empty string included, is put into the popup.
        If (mensaje_desplegar <> "0") Then
            ' Only properties are set here; displaying the popup is left to WinPopup1 itself, with
            ' auto-hide on and a ghost speed of 25.
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Resets every criterion to its starting state. Text fields and description labels are
    ''' emptied, the three option boxes cleared and CheckBox6 checked, and TextBox9 set to today's
    ''' short date. The shared lookup key goes back to 0, and MonedaPredeterminada binds the default
    ''' currency and its rate back in.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox16.Text = ""
        Me.TextBox15.Text = ""
        Me.Label18.Text = ""
        Me.Label19.Text = ""
        Me.Label36.Text = ""
        Me.Label37.Text = ""

        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox5.Text = ""
        ' TextBox9 is cleared here and set to today's date further down, so it is filled once
        ' Limpiar ends.
        Me.TextBox9.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox6.Text = ""
        Me.Label9.Text = ""
        Me.Label4.Text = ""
        Me.Label6.Text = ""
        Me.Label7.Text = ""
        Me.Label10.Text = ""

        Me.Label13.Text = ""
        Me.Label14.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox10.Text = ""

        Me.TextBox18.Text = ""
        Me.TextBox19.Text = ""

        Me.CheckBox3.Checked = False
        Me.CheckBox4.Checked = False
        Me.CheckBox5.Checked = False
        Me.CheckBox6.Checked = True
        ' Filled before MonedaPredeterminada runs, because MonedaCotizacion looks up the rate for
        ' the date held in TextBox9.
        Me.TextBox9.Text = Now.ToShortDateString
        Campo_clave_tablas = 0

        MonedaPredeterminada()

        Me.TextBox3.Focus()
    End Sub
    ''' <summary>
    ''' Assigns the Spanish captions, access-key prefixes (the &amp; before a letter) and tool tips
    ''' in code, after the designer has created the controls.
    ''' </summary>
    Public Sub texto()

        Label16.Text = "Desde Sucursal"
        Label15.Text = "Hasta Sucursal"
        Label1.Text = "Hasta Número"
        Label2.Text = "Desde Número"
        Label5.Text = "Moneda Informe"
        Label8.Text = "Cotizacion"
        Label3.Text = "Desde Fecha"
        Label17.Text = "Hasta Fecha"
        Label12.Text = "Desde Tipo Comprobante"
        Label11.Text = "Hasta Tipo Comprobante"
        Label29.Text = "Desde Segmento"
        Label35.Text = "Hasta Segmento"

        ' CheckBox3 is the only option ArmarCondiciones reads: while it is checked, no filter at
        ' all is added.
        CheckBox3.Text = "&Todos"
        CheckBox4.Text = "&Con Saldo"
        CheckBox5.Text = "&Anulados"
        CheckBox6.Text = "&Todos"

        cmdMostrar.Text = "&Mostrar"
        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    ''' <summary>
    ''' Order matters. Styling runs first on the designer controls; Limpiar then binds the default
    ''' currency and its rate; texto sets the captions; and Configuraciones runs last so the stored
    ''' window state and colours win. An exception from Configuraciones, such as one from a missing
    ''' ElriVo.xml, stops Load before focus moves to cmdMostrar.
    ''' </summary>
    Private Sub RangoControlDocumentos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        ' This replaces the TextBox3 focus that Limpiar asked for.
        cmdMostrar.Focus()
    End Sub
    ''' <summary>
    ''' Fills the shared search variables CodigoBus, NumCodigoBus, NombretablaBus and DescripcionBus
    ''' and shows the BuscarCodigo dialog modally. The chosen key is copied into Campo_clave_tablas
    ''' only when the dialog closes with OK. The key is reset to 0 first, so a cancelled search
    ''' leaves 0.
    ''' </summary>
    Public Sub BuscarCodigo(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim pantalla_busqueda As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Dim valor As New parametros
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        DescripcionBus = nombre_campo_descripcion
        pantalla_busqueda.Text = nombre_tabla
        pantalla_busqueda.ShowDialog()
        If pantalla_busqueda.DialogResult = Windows.Forms.DialogResult.OK Then
            valor = pantalla_busqueda.ResultadoBusqueda
            Campo_clave_tablas = valor.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its result has been read.
        pantalla_busqueda.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as BuscarCodigo, plus the where text, which is handed to the dialog through
    ''' sentencia_where before it is shown.
    ''' </summary>
    Public Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal where As String = "", Optional ByVal ordenbusqueda As Long = 0)

        Dim pantalla_busqueda As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Dim valor As New parametros

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        DescripcionBus = nombre_campo_descripcion
        pantalla_busqueda.Text = nombre_tabla
        pantalla_busqueda.sentencia_where = where
        pantalla_busqueda.ShowDialog()
        If pantalla_busqueda.DialogResult = Windows.Forms.DialogResult.OK Then
            valor = pantalla_busqueda.ResultadoBusqueda
            Campo_clave_tablas = valor.CodBuscar
        End If
        pantalla_busqueda.Dispose()
    End Sub
    ''' <summary>
    ''' Upper bound of the sale-number range. Characters not found in StringCadena become code 0 and
    ''' are swallowed, so Enter and '*' reach the checks below only if StringCadena contains them.
    ''' Enter moves on to TextBox6. '*' opens the VENTAS lookup; when a sale is picked, its key goes
    ''' into Tag, its number into Text and the lookup's description into Label6.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Me.TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Venta", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 after the lookup means nothing was chosen, so the field keeps its
            ' previous contents.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            ' Setting the code to 0 makes the final check mark the key handled, so the '*' itself
            ' is never typed into the field.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower bound of the sale-number range, with the same character filter and lookup as TextBox1;
    ''' Enter moves to TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Me.TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Venta", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Entry mask for the lower date bound: only '/', digits, Backspace, Enter, space and '*' are
    ''' let through. '*' writes today's short date and marks the key handled.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim valido As Object
        valido = "/0123456789" & ControlChars.Back & ControlChars.Cr & " *"
        If InStr(valido, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 42 Then
            Me.TextBox3.Text = Now.ToShortDateString()
            Call Mensaje("Fecha de hoy cargada")
            e.Handled = True
        End If
        ' KeyPress fires before the character is inserted. When a digit arrives and the trimmed
        ' text is 2 or 5 characters long, a '/' is appended first and the digit lands after it.
        ' Typing 1, 2, 3 gives "1", "12", then "12/3". The caret position is not considered.
        If KeyAscii >= 48 And KeyAscii <= 57 And (Me.TextBox3.Text.Trim.Length = 2 Or Me.TextBox3.Text.Trim.Length = 5) Then
            Me.TextBox3.AppendText("/")
        End If
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper bound of the document-type range; ArmarCondiciones takes TextBox6 as the lower bound.
    ''' Unlike the sale-number fields, no character filter is applied. '*' opens the TIPOCOMPROBANTE
    ''' lookup.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Me.TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower bound of the document-type range; Enter goes to TextBox4.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Me.TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper date bound, which is also the date used for the exchange-rate lookup. It uses the same
    ''' mask and slash insertion as TextBox3, and Enter moves to TextBox2.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim valido As Object
        valido = "/0123456789" & ControlChars.Back & ControlChars.Cr & " *"
        If InStr(valido, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 42 Then
            Me.TextBox9.Text = Now.ToShortDateString()
            Call Mensaje("Fecha de hoy cargada")
            e.Handled = True
        End If
        If KeyAscii >= 48 And KeyAscii <= 57 And (Me.TextBox9.Text.Trim.Length = 2 Or Me.TextBox9.Text.Trim.Length = 5) Then
            Me.TextBox9.AppendText("/")
        End If
        If KeyAscii = 13 Then
            Me.TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Report currency code. Enter and '*' are checked only in the Else branch, so they act only
    ''' when StringCadena contains them. A lookup pick sets Tag to the currency key but does not
    ''' refresh the rate; that happens when the field's Validated handler runs.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TxtMoneda1.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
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
    ''' Only Enter is handled here; every other key is left to the TxtMoneda control's own
    ''' behaviour.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox7.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter and the arrow keys together move focus through TextBox16, 15, 3, 9, 2, 1, 6, 4, 5,
    ''' TxtMoneda1, 7, 10, 18 and 19. From TextBox19, Enter goes to cmdMostrar and Down wraps to
    ''' TextBox3. Up from TextBox16 goes to TextBox19.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' Nothing runs unless Validaciones returns True. condiciones is rebuilt on every click before
    ''' ControlComprobantes is called, so no filter from an earlier click survives.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            Call ArmarCondiciones()
            Call ControlComprobantes()
        End If
    End Sub
    ''' <summary>
    ''' Builds condiciones from six optional ranges: branch (TextBox16 to TextBox15), sale date
    ''' (TextBox3 to TextBox9), sale number (TextBox2 to TextBox1), document type (TextBox6 to
    ''' TextBox4), seller (TextBox7 to TextBox10) and customer category (TextBox18 to TextBox19).
    ''' For each pair, both filled gives both bounds and one filled gives a single bound; neither
    ''' filled adds nothing.
    ''' </summary>
    Private Sub ArmarCondiciones()
        condiciones = ""
        If Me.CheckBox3.Checked = False Then
            If (Me.TextBox16.Text.Trim.Length <> 0 And Me.TextBox15.Text.Trim.Length <> 0) Then
                ' Text bounds are trimmed, and every single quote is doubled, before going inside
                ' SQL quotes. A branch from 3 with no upper bound, for example, adds "AND
                ' S.NUMSUCURSAL >= '3' ". These pieces open without a leading space but end with
                ' one, so they still join with the pieces that follow.
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox16.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & Me.TextBox15.Text.Trim.Replace("'", "''") & "' "
            End If
            If (Me.TextBox16.Text.Trim.Length <> 0 And Me.TextBox15.Text.Trim.Length = 0) Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox16.Text.Trim.Replace("'", "''") & "' "
            End If
            If (Me.TextBox16.Text.Trim.Length = 0 And Me.TextBox15.Text.Trim.Length <> 0) Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Me.TextBox15.Text.Trim.Replace("'", "''") & "' "
            End If

            '--Rango de fechas------------------------------------------
            If Me.TextBox3.Text.Trim.Length > 0 And Me.TextBox9.Text.Trim.Length > 0 Then
                ' The date text is used as it stands in the field, after Validaciones has
                ' rewritten it through CDate. How CAST reads it depends on the database server's
                ' date settings. BETWEEN includes both ends.
                condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & Me.TextBox3.Text & "' AS DATETIME) AND CAST('" & Me.TextBox9.Text & "' AS DATETIME)"
            End If
            If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox9.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & Me.TextBox9.Text & "' AS DATETIME)"
            End If
            If Me.TextBox3.Text.Trim.Length > 0 And Me.TextBox9.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & Me.TextBox3.Text & "' AS DATETIME)"
            End If
            '--Rango de numeros----------------------------------
            If Me.TextBox2.Text.Trim.Length > 0 And Me.TextBox1.Text.Trim.Length > 0 Then
                ' Sale numbers are compared numerically. Val reads the leading number of each
                ' field, so "120" gives 120 and text with no leading digits gives 0. For 100 to
                ' 120 the piece reads " AND Convert(NUMERIC(15), V.NUMVENTA) BETWEEN 100  AND
                ' 120".
                condiciones = condiciones & " AND Convert(NUMERIC(15), V.NUMVENTA) BETWEEN " & Val(Me.TextBox2.Text) & "  AND " & Val(Me.TextBox1.Text) & ""
            End If
            If Me.TextBox2.Text.Trim.Length = 0 And Me.TextBox1.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND Convert(NUMERIC(15), V.NUMVENTA) <= " & Val(Me.TextBox1.Text) & ""
            End If
            If Me.TextBox2.Text.Trim.Length > 0 And Me.TextBox1.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND Convert(NUMERIC(15), V.NUMVENTA) >= " & Val(Me.TextBox2.Text) & ""
            End If
            '--Rango de Tipo de Comprobantes
            If Me.TextBox4.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
                ' TextBox6 supplies the lower and TextBox4 the upper document type, and both are
                ' compared as quoted text.
                condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & Me.TextBox6.Text.Trim.Replace("'", "''") & "' AND TC.NUMTIPOCOMPRO <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "'"
            End If
            If Me.TextBox4.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND TC.NUMTIPOCOMPRO <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "'"
            End If
            If Me.TextBox4.Text.Trim.Length = 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & Me.TextBox6.Text.Trim.Replace("'", "''") & "'"
            End If
            '--Rango de vendedores----------------------------------
            If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & " AND VE.NUMVENDEDOR >= '" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' AND VE.NUMVENDEDOR <= '" & Me.TextBox10.Text.Trim.Replace("'", "''") & "'"
            End If
            If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND VE.NUMVENDEDOR >= '" & Me.TextBox7.Text.Trim.Replace("'", "''") & "'"
            End If
            If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & " AND VE.NUMVENDEDOR <= '" & Me.TextBox10.Text.Trim.Replace("'", "''") & "'"
            End If

            ' Category bounds are compared here as quoted text, while Validaciones compares them
            ' as numbers when both are numeric.
            If (Me.TextBox18.Text.Trim.Length <> 0 And Me.TextBox19.Text.Trim.Length <> 0) Then
                condiciones = condiciones & "AND RP.NUMRUBROCLIENTE >= '" & Me.TextBox18.Text.Trim.Replace("'", "''") & "' AND RP.NUMRUBROCLIENTE <= '" & Me.TextBox19.Text.Trim.Replace("'", "''") & "' "
            End If
            If (Me.TextBox18.Text.Trim.Length <> 0 And Me.TextBox19.Text.Trim.Length = 0) Then
                condiciones = condiciones & "AND RP.NUMRUBROCLIENTE >= '" & Me.TextBox18.Text.Trim.Replace("'", "''") & "' "
            End If
            If (Me.TextBox18.Text.Trim.Length = 0 And Me.TextBox19.Text.Trim.Length <> 0) Then
                condiciones = condiciones & "AND RP.NUMRUBROCLIENTE <= '" & Me.TextBox19.Text.Trim.Replace("'", "''") & "' "
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, showing a message, moving
    ''' focus and returning False. The upper date, the currency and its rate are required, and the
    ''' sale-number, document-type and category ranges must not be reversed. True is set only at the
    ''' end of the currency-and-rate branch. The branch and seller ranges are not checked here.
    ''' </summary>
    Function Validaciones() As Boolean
        If Me.TextBox3.Text.Trim <> "" Then
            On Error GoTo mal_fecha
            ' CDate parses under the current culture, and assigning the Date back to Text rewrites
            ' the field in the culture's short date form. A parse failure jumps to mal_fecha.
            Me.TextBox3.Text = CDate(Me.TextBox3.Text)
            ' Turning error handling off again keeps later failures from landing in the date
            ' labels.
            On Error GoTo 0
        End If
        If Me.TextBox9.Text.Trim <> "" Then
            On Error GoTo mal_fechah
            Me.TextBox9.Text = CDate(Me.TextBox9.Text)
            On Error GoTo 0
        Else
            Call Mensaje("Ingrese Fecha Hasta")
            Me.TextBox9.Focus()
            Validaciones = False
            Exit Function
        End If
        If Me.TextBox1.Text.Trim.Length > 0 And Me.TextBox2.Text.Trim.Length > 0 Then
            ' Compared with Val, so a lower bound of 50 with an upper bound of 20 is rejected and
            ' the upper field is cleared.
            If Val(Me.TextBox1.Text) < Val(Me.TextBox2.Text) Then
                Call Mensaje("El Hasta no puede ser menor que el Desde")
                Me.TextBox1.Text = ""
                Me.TextBox2.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        If Me.TextBox4.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
            ' This is a text comparison, case-insensitive under Option Compare Text. A lower type
            ' of "9" against an upper type of "10" is rejected, because "9" sorts after "10".
            If Me.TextBox6.Text.Trim > Me.TextBox4.Text.Trim Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox4.Text = ""
                Me.TextBox6.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        ' These two failures set False without Exit Function, but the Else that would set True is
        ' skipped, so the function still returns False.
        If Me.TextBox5.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una moneda para el informe")
            Me.TextBox5.Focus()
            Validaciones = False
        Else
            If Me.TxtMoneda1.Text.Trim = "" Then
                Call Mensaje("Debe ingresar una cotizacion")
                Me.TxtMoneda1.Focus()
                Validaciones = False
            Else
                If Me.TextBox18.Text.Trim.Length <> 0 And Me.TextBox19.Text.Trim.Length <> 0 Then
                    ' When both category codes are numeric they are compared as numbers, otherwise
                    ' as text. So "9" to "10" passes here, while the same pair fails the text
                    ' check above for document types.
                    If IsNumeric(Me.TextBox18.Text) And IsNumeric(Me.TextBox19.Text) Then
                        If Val(Me.TextBox18.Text) > Val(Me.TextBox19.Text) Then
                            Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                            Me.TextBox19.Focus()
                            Validaciones = False
                            Exit Function
                        End If
                    Else
                        If Me.TextBox18.Text > Me.TextBox19.Text Then
                            Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                            Me.TextBox19.Focus()
                            Validaciones = False
                            Exit Function
                        End If
                    End If
                End If
                Validaciones = True
            End If
        End If
        ' Keeps normal flow out of the error labels below; each label is reached only through its
        ' On Error GoTo.
        Exit Function
mal_fecha:
        Call Mensaje("Fecha no Válida")
        Me.TextBox3.Text = ""
        Me.TextBox3.Focus()
        Validaciones = False
        Exit Function
mal_fechah:
        Call Mensaje("Fecha no Válida")
        Me.TextBox9.Text = ""
        Me.TextBox9.Focus()
        Validaciones = False
        Exit Function
    End Function
    ''' <summary>
    ''' Fills Label18 with the branch description and then checks the branch pair. Each call returns
    ''' text for Mensaje, which shows it unless it is "0". The same pair check also runs when the
    ''' other bound is left.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Call Mensaje(sentFuncion.descripcion_rango(Me.TextBox16, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Call Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox16, Me.TextBox15))

    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Call Mensaje(sentFuncion.descripcion_rango(Me.TextBox15, Me.Label19, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Call Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox16, Me.TextBox15))
    End Sub
    ''' <summary>
    ''' The label beside a sale number shows the latest FECHAVENTA found for it, formatted by the
    ''' CONVERT expression, rather than a description column.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(sentFuncion.descripcion_rango(Me.TextBox1, Me.Label6, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10),MAX(FECHAVENTA),103)", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(sentFuncion.descripcion_rango(Me.TextBox2, Me.Label4, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10),MAX(FECHAVENTA),103)", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Normalizes the lower date through CDate when the field is left. An unparsable entry is
    ''' cleared, but unlike TextBox9, focus is not pulled back.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If Me.TextBox3.Text.Trim.Length <> 0 Then
            On Error GoTo mal_fecha
            Me.TextBox3.Text = CDate(Me.TextBox3.Text)
            On Error GoTo 0
        End If
        Exit Sub
mal_fecha:
        Call Mensaje("Fecha no Válida")
        Me.TextBox3.Text = ""

    End Sub
    ''' <summary>
    ''' A Validar_Tabla result of 0 means the code was not found. Otherwise the description is
    ''' looked up, and a "0" result from that lookup is shown as an empty label.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.TextBox4.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox4.Text, EmpCodigo, True) = 0 Then
                Call Mensaje("Tipo de Comprobante no definido...Verifique!!!")
                Me.Label7.Text = ""
            Else
                Me.Label7.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox4.Text, EmpCodigo, True)
                If Me.Label7.Text = "0" Then
                    Me.Label7.Text = ""
                End If
            End If
        Else
            Me.Label7.Text = ""
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.TextBox6.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox6.Text, EmpCodigo, True) = 0 Then
                Call Mensaje("Tipo de Comprobante no definido...Verifique!!!")
                Me.Label10.Text = ""
            Else
                Me.Label10.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox6.Text, EmpCodigo, True)
                If Me.Label10.Text = "0" Then
                    Me.Label10.Text = ""
                End If
            End If
        Else
            Me.Label10.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' An empty upper date is filled with today when the field is left. The Ingrese Fecha Hasta
    ''' check in Validaciones is therefore reached only if TextBox9 becomes empty without this
    ''' handler running afterwards.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Me.TextBox9.Text.Trim.Length <> 0 Then

            On Error GoTo mal_fecha
            Me.TextBox9.Text = CDate(Me.TextBox9.Text)
            On Error GoTo 0
        Else
            Me.TextBox9.Text = Now.ToShortDateString
        End If
        Exit Sub
mal_fecha:
        Call Mensaje("Fecha no Válida")
        Me.TextBox9.Text = ""
        Me.TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' After the currency code is checked, a filled code refreshes the decimals and rate for that
    ''' currency. An empty code brings back the default currency through MonedaPredeterminada.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, Me.TextBox5, Me.Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If Me.TextBox5.Text.Trim <> "" Then
            Call MonedaCotizacion()
        Else
            Call MonedaPredeterminada()
        End If
    End Sub
    ''' <summary>
    ''' Loads the default currency into a DataSet, with EmpCodigo and "PRIORIDAD" as the last
    ''' arguments. The first row of its Table is bound to Label9.Text, TextBox5.Text and
    ''' TextBox5.Tag, so Tag carries CODMONEDA for MonedaCotizacion. Any error is ignored, and the
    ''' Finally reports whenever TextBox5 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are cleared first because binding the same property twice throws
            ' an ArgumentException. This method runs on every Limpiar and whenever an empty
            ' currency field is left.
            Me.TextBox5.DataBindings.Clear()
            Me.Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch
        Finally
            If Me.TextBox5.Text = "" Then
                Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the sale rate of the currency whose key is in TextBox5.Tag, for the date in
    ''' TextBox9. DecimalMoneda runs first, so the decimal count is set before the rate text
    ''' arrives.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Call DecimalMoneda()
        Try
            Dim Ds As New DataSet
            Ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, Me.TextBox5.Tag, Me.TextBox9.Text)
            Me.TxtMoneda1.DataBindings.Clear()
            ' Binding copies Cotizacion1Venta from the first row into Text. Clearing the binding
            ' right away detaches the control again, leaving a plain editable value that is no
            ' longer tied to the DataSet.
            Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.Cotizacion1Venta"))
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Catch ex As Exception
            ' Unlike MonedaPredeterminada, this method shows any error in full in a message box;
            ' the Finally still reports an empty rate afterwards.
            MsgBox(ex.ToString)
        Finally
            If Me.TxtMoneda1.Text.Length = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox9.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate decimal counts. TxtMoneda1's count comes from DecimalPrincipal for
    ''' EmpCodigo. canDecimales comes from the selected currency's DECIMALES value; a "0" result,
    ''' which Descripcion_Tabla also returns in this form for a missing row, means no decimals.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox5.Text, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Uses the untrimmed length, so a field holding only spaces still goes to both lookups.
    ''' descripcion_rango fills Label13, codigo_rango is given the same field, and both results go
    ''' through Mensaje.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If Me.TextBox7.Text.Length <> 0 Then
            Call Mensaje(sentFuncion.descripcion_rango(Me.TextBox7, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Call Mensaje(sentFuncion.codigo_rango(Me.TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
        Else
            Me.Label13.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same checks for the upper seller bound, filling Label14.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If Me.TextBox10.Text.Length <> 0 Then
            Call Mensaje(sentFuncion.descripcion_rango(Me.TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Call Mensaje(sentFuncion.codigo_rango(Me.TextBox10, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
        Else
            Me.Label14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Tag receives whatever Validar_Tabla returns for this category code, with DESRUBROCLIENTE as
    ''' its first argument. The label shows the description, and a "0" result is reported as a
    ''' missing code and cleared.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.Validated

        If Me.TextBox18.Text.Trim.Length > 0 Then
            Me.TextBox18.Tag = sentFuncion.Validar_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", Me.TextBox18.Text, EmpCodigo, True)
            Me.Label36.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", Me.TextBox18.Text, EmpCodigo, True)
            If Me.Label36.Text = "0" Then
                Call Mensaje("Codigo no existe")
                Me.Label36.Text = ""
            End If
        Else
            Me.Label36.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same handling for the upper category bound, filling Label37.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

        If Me.TextBox19.Text.Trim.Length > 0 Then
            Me.TextBox19.Tag = sentFuncion.Validar_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", Me.TextBox19.Text, EmpCodigo, True)
            Me.Label37.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", Me.TextBox19.Text, EmpCodigo, True)
            If Me.Label37.Text = "0" Then
                Call Mensaje("Codigo no existe")
                Me.Label37.Text = ""
            End If
        Else
            Me.Label37.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Up is caught but does nothing, so the Up chain stops here even though Down from TxtMoneda1
    ''' leads to this field.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                Me.TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox19.Focus()
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Lower seller bound: Enter goes to TextBox10 and '*' opens the VENDEDOR lookup. No character
    ''' filter is applied.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Me.TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Me.TextBox18.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower category bound. '*' uses Buscar_tabla rather than Buscar_Tabla_Ultimo, then fills the
    ''' field by binding its Text to the NUMCODIGO column of the DataSet DsRecorrerTabla returns for
    ''' the chosen key. The binding stays in place until the next '*' clears it. If the search is
    ''' cancelled, the key is 0 and both queries run with 0.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds2 As New DataSet
            Call Buscar_tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE")
            Me.TextBox18.DataBindings.Clear()
            ds2.Dispose()
            ds2.Clear()
            ds2 = sentFuncion.DsRecorrerTabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)

            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds2, "Table.NUMCODIGO"))

            Me.Label36.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo, True)
            If Me.Label36.Text = "0" Then
                Me.Label36.Text = ""
            End If
            ' The '*' is marked handled directly; KeyAscii is not reset here, so the check below
            ' is not what swallows it.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper category bound and the last field in the Enter chain, since Enter moves to cmdMostrar.
    ''' '*' works as in TextBox18 but fills Label37.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds9 As New DataSet
            Call Buscar_tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE")
            Me.TextBox19.DataBindings.Clear()
            ds9.Dispose()
            ds9.Clear()
            ds9 = sentFuncion.DsRecorrerTabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)

            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds9, "Table.NUMCODIGO"))
            Me.Label37.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo, True)
            If Me.Label37.Text = "0" Then
                Me.Label37.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Lower branch bound, the first field in the Enter and Down chains. Unlike the sale-number
    ''' fields, it has no StringCadena filter. '*' opens the SUCURSAL lookup.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = 13 Then
            Me.TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox19.Focus()
            Case Keys.Down
                Me.TextBox15.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Upper branch bound; Enter and Down both move to the lower date field, TextBox3.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Me.TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox16.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

End Class
End Namespace
