' Collects the filters for a branch transfer report: origin and destination branch ranges, voucher
' type and number ranges, a date range, the report currency and its exchange rate. Key handlers
' move focus from field to field and open lookups that fill each box's Text with a number, its Tag
' with a key and a label with a description. Validated handlers check and normalise each entry as
' focus leaves it. On Mostrar, Validaciones must pass before ArmarCondicion rebuilds the SQL
' fragment in condiciones, and only then is ControlCargaTransferencia called. Load applies fonts,
' clears the fields, sets captions and then restores window state and gradient colours.
Option Compare Text
Imports System.IO
Imports System.Xml
Imports SentInformes

Namespace stock
''' <summary>
''' Criteria form for the branch transfer report. Enter and the arrow keys move between fields, "*"
''' opens a lookup, and Escape closes the form. Window state and gradient colours persist in
''' ElriVo.xml.
''' </summary>
Partial Public Class ControlCargaTransferenciaCheckeada
    Inherits System.Windows.Forms.Form

    Private SentInformes As New Informes
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter text rebuilt from scratch by each ArmarCondicion call. Every fragment it holds
    ''' starts with AND.
    ''' </summary>
    Private condiciones As String = ""
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    Private moneda_informe As Long = 0
    ''' <summary>
    ''' Mirrors CheckBox1 through its CheckedChanged handler. No other line in this form reads or
    ''' writes it.
    ''' </summary>
    Private fecha_ingreso As Boolean = False
    Dim ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured by ColorChanged. The closing handler writes Color1 and Color2 back to
    ''' the configuration file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Decimal places for the chosen currency, set by DecimalMoneda: 0 when the currency's
    ''' DECIMALES value is "0", otherwise Principal.CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' The color names are kept so the closing handler can write them to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' The refresh repaints the background, so the gradient changes as soon as either colour is
        ' picked.
        Me.Refresh()
        Color1 = (TopLeftColor.Color.Name.ToString())
        Color2 = (BottomRightColor.Color.Name.ToString())
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. The base method is not called, so the system
    ''' background colour is never drawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' brush declaration.
        Dim _Brush As System.Drawing.Brush

        ' LinearGradientBrush throws when the rectangle has zero width or height, as happens when
        ' the window is minimised. The empty Catch skips painting in that case, and Finally still
        ' disposes any brush that was created.
        Try
            ' Creates a new LinearGradientBrush according to selected colors.
            _Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(_Brush, Me.ClientRectangle)
        Catch
        Finally
            ' Dispose of the brush.
            If Not (_Brush Is Nothing) Then _Brush.Dispose()
        End Try
    End Sub 'OnPaintBackground
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so it has to be repainted after every resize or it
    ''' would show the old size.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. The file and its configuration/Usuario
    ''' element must exist or this throws, and every add element needs a key attribute.
    ''' </summary>
    Public Sub Configuraciones()

        Dim ensambladoras_unit As Reflection.Assembly
        Dim nombre_unit As String
        'Uso el ensamblado ejecutable
        ensambladoras_unit = Reflection.Assembly.GetExecutingAssembly()
        'Busco el nombre completo del módulo
        nombre_unit = ensambladoras_unit.Location
        'Busco el directorio del ejecuatable
        Dim directorioTrabajoApp As String = nombre_unit
        directorioTrabajoApp = Path.GetDirectoryName(nombre_unit)

        ' The configuration file sits in the folder of the running assembly, not in the current
        ' working directory.
        Dim directoriosFile As FileInfo = New FileInfo(directorioTrabajoApp & "\ElriVo.xml")

        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(directoriosFile.FullName)
        'Recargo los ultimos valores tomados para las opciones.
        Dim category As XmlNode

        ' Only "add" children of configuration/Usuario are examined. Under Option Compare Text the
        ' key and value comparisons ignore case.
        For Each category In xmlFile("configuration")("Usuario")
            If category.Name = "add" Then
                If category.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    ' A stored "1" means maximised. Any other value, including "0", gives a normal
                    ' window.
                    If category.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If category.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    ' The stored colour name is turned back into a Color by Funcion.AColor, the
                    ' reverse of the Color.Name that ColorChanged captures.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(category.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If category.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(category.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Saves window state and colours when the form closes. It reloads the file, changes only the
    ''' values of the three matching keys and saves it again, so other entries keep their values. A
    ''' missing file or missing element throws here as it does in Configuraciones.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim ensambladoras_unit As Reflection.Assembly
        Dim nombre_unit As String
        'Uso el ensamblado ejecutable
        ensambladoras_unit = Reflection.Assembly.GetExecutingAssembly()
        'Busco el nombre completo del módulo
        nombre_unit = ensambladoras_unit.Location
        'Busco el directorio del ejecuatable
        Dim directorioTrabajoApp As String = nombre_unit
        directorioTrabajoApp = Path.GetDirectoryName(nombre_unit)

        Dim directoriosFile As FileInfo = New FileInfo(directorioTrabajoApp & "\ElriVo.xml")

        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(directoriosFile.FullName)
        Dim category As XmlNode
        ' Keys are matched the same way as in Configuraciones. A key that is missing from the file
        ' is not added, so its setting is simply not saved.
        For Each category In xmlFile("configuration")("Usuario")
            If category.Name = "add" Then
                If category.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        category.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        category.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If category.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    ' Color1 and Color2 are set only in ColorChanged, so they hold the last
                    ' colours picked while this form was open.
                    category.Attributes.GetNamedItem("value").Value = Color1
                End If
                If category.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    category.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Writing back to the same path replaces the whole file with the edited document.
        xmlFile.Save(directoriosFile.FullName)

    End Sub
    ''' <summary>
    ''' Styles the controls and wires Escape-to-close. Font sizes and colours come from Principal.
    ''' Controls are grouped by runtime type name: inputs use size 1 and colour 1, labels and group
    ''' boxes size 2 and colour 2, check boxes size 1 and colour 4, and buttons size 3 and colour 3.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As Funcion.Funcion = New Funcion.Funcion
        ' Each configured size is raised by 0.25 point. For example, a TAMANO1 of 8 gives
        ' 8.25-point text.
        Dim tamaño1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim tamaño2 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim tamaño3 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim tamaño4 As Single = CDbl(Principal.TAMANO4) + 0.25
        ' Salir is attached to the form itself and to each child, so Escape closes the form from
        ' whichever of these controls raised KeyPress.
        AddHandler elControl.KeyPress, AddressOf Salir
        ' Only the direct children of elControl are visited. Controls inside a container such as a
        ' GroupBox keep their designer font and colour and get no Salir handler.
        For Each muestra As Control In elControl.Controls
            AddHandler muestra.KeyPress, AddressOf Salir
            ' Matching uses the exact class name, so a control whose class has any other name,
            ' even one derived from TextBox, is left unstyled.
            If muestra.GetType.Name = "TextBox" Or muestra.GetType.Name = "RadioButton" Or muestra.GetType.Name = "TxtConta" Or muestra.GetType.Name = "ComboBox" Then
                muestra.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
                muestra.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(Principal.CONCOLOR1)), CByte(Funcion.ColorGreen(Principal.CONCOLOR1)), CByte(Funcion.ColorBlue(Principal.CONCOLOR1)))

            End If
            If muestra.GetType.Name = "Label" Or muestra.GetType.Name = "GroupBox" Then
                muestra.Font = New Font("Microsoft Sans Serif", tamaño2, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
                muestra.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(Principal.CONCOLOR2)), CByte(Funcion.ColorGreen(Principal.CONCOLOR2)), CByte(Funcion.ColorBlue(Principal.CONCOLOR2)))

            End If
            If muestra.GetType.Name = "CheckBox" Then
                muestra.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
                muestra.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(Principal.CONCOLOR4)), CByte(Funcion.ColorGreen(Principal.CONCOLOR4)), CByte(Funcion.ColorBlue(Principal.CONCOLOR4)))
            End If
            If muestra.GetType.Name = "Button" Then
                muestra.Font = New Font("Microsoft Sans Serif", tamaño3, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
                muestra.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(Principal.CONCOLOR3)), CByte(Funcion.ColorGreen(Principal.CONCOLOR3)), CByte(Funcion.ColorBlue(Principal.CONCOLOR3)))

            End If
        Next
    End Sub
    ''' <summary>
    ''' Asc of the typed character is compared with Keys.Escape, which is 27, the same code as the
    ''' Escape character.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' A text of "0" shows nothing. The Validated handlers pass helper results straight in, so a
    ''' "0" from those helpers raises no popup. Any other text appears in an auto-hiding, fading
    ''' popup.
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
    ''' Resets every criterion and lookup label, then puts today's date back in the end date and
    ''' reloads the default currency and its rate.
    ''' </summary>
    Public Sub Limpiar()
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
        ' TextBox16 has to hold a date before MonedaPredeterminada runs, because MonedaCotizacion
        ' looks up the exchange rate for the date in TextBox16.
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        ' Setting the shared lookup key to 0 means "no selection", so a key left from an earlier
        ' lookup cannot be taken for a new one.
        MdBuscador.Campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips in code. It also hides CheckBox1.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Desde Sucursal Origen"
        Label3.Text = "Hasta Sucursal Origen"
        Label15.Text = "Desde Sucursal Destino"
        Label10.Text = "Hasta Sucursal Destino"
        Label2.Text = "Desde Tipo Comprobante"
        Label4.Text = "Hasta Tipo Comprobante"
        Label6.Text = "Desde Nro Comprobante"
        Label5.Text = "Hasta Nro Comprobante"
        Label8.Text = "Desde Fecha Transferencia"
        Label7.Text = "Hasta Fecha Transferencia"
        Label11.Text = "Moneda Informe"
        Label14.Text = "Cotizacion"
        CheckBox3.Text = "Checkeados"
        CheckBox1.Text = "FECHA INGRESO"
        CheckBox1.Visible = False
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Order matters here. Styling runs first, then Limpiar fills the defaults and the currency
    ''' rate, then Texto sets captions, and Configuraciones last, so the saved window state and
    ''' colours are applied to a form that is already filled.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Opens the BuscarCodigo dialog for any table. The table, code, number and description column
    ''' names are handed over through Principal's shared fields. Only when the dialog returns OK is
    ''' the chosen key copied into MdBuscador.Campo_clave_tablas; otherwise it stays 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Long = 0)
        Dim Campo_busqueda As New BuscarCodigo, sentencia As String
        Dim Funcion As New Funcion.Funcion
        ' Cleared before the dialog opens so that a cancelled search leaves 0 rather than an older
        ' key.
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla

        Campo_busqueda.Text = nombre_tabla
        Campo_busqueda.ShowDialog()
        ' The result is read from the dialog while it still exists. It is disposed right after.
        If Campo_busqueda.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = Campo_busqueda.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = resultado.CodBuscar
        End If
        Campo_busqueda.Dispose()
    End Sub


    ''' <summary>
    ''' Origin branch "from" box. Enter moves to TextBox2. "*" opens the branch lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox2.Focus()
        End If
        ' 42 is the character code of "*".
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key means a row was picked. The key goes to Tag, the branch number to Text
            ' and its description to the label beside the box.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Setting key to 0 swallows the "*" so it never appears in the box.
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Origin branch "to" box, same lookup as TextBox1. Enter moves on to the destination branch
    ''' range at TextBox5.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox5.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher type "from" box. "*" looks up TIPOCOMPROBANTE.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox4.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Voucher type "to" box. Enter moves on to the transfer number range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox11.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label31.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Transfer number "from" box. The lookup shows each transfer's date as its description,
    ''' formatted by SQL Server CONVERT style 103, which is dd/mm/yyyy.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox12.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Transferencia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox11.Tag = MdBuscador.Campo_clave_tablas
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Transfer number "to" box, same lookup as TextBox11. Enter moves to the start date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox15.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Transferencia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox12.Tag = MdBuscador.Campo_clave_tablas
                TextBox12.Text = MdBuscador.Campo_numero_tablas
                Label35.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start date box. Only slashes, digits, "*", Backspace, Enter and space get through. Any other
    ''' character is swallowed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox16.Focus()
        End If
        ' The allowed set is held as one string. Chr(Keys.Back) and Chr(Keys.Enter) are the
        ' Backspace (8) and carriage return (13) characters.
        Dim validador As Object = "/0123456789*" & Chr(System.Windows.Forms.Keys.Back) & Chr(System.Windows.Forms.Keys.Enter) & " "
        ' InStr returns 0 when the typed character is not in the allowed set, so key becomes 0 and
        ' the keystroke is discarded further down.
        If InStr(validador, Chr(key), CompareMethod.Text) = 0 Then
            key = 0
        End If
        ' Enter is part of the allowed set, so after the filter it still reaches this focus move.
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox16.Focus()
        End If
        ' "*" fills the box with today's date in the short date format and is itself swallowed.
        If key = 42 Then
            Mensaje("Fecha de hoy cargada como fecha desde")
            TextBox15.Text = Now.ToShortDateString
            key = 0
        End If
        ' KeyPress fires before the typed character reaches the box, so at lengths 2 and 5 the
        ' slash goes in ahead of it. For example, "12" then "0" gives "12/0", and "12/03" then "2"
        ' gives "12/03/2". Only a digit triggers it, so "/", Enter, space and "*" add
        ' no slash.
        If key >= 48 And key <= 57 And (TextBox15.Text.Trim.Length = 2 Or TextBox15.Text.Trim.Length = 5) Then
            TextBox15.AppendText("/")
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End date box, with the same filter as TextBox15. Enter moves to the currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox13.Focus()
        End If
        Dim validador As Object = "/0123456789*" & Chr(System.Windows.Forms.Keys.Back) & Chr(System.Windows.Forms.Keys.Enter) & " "
        If InStr(validador, Chr(key), CompareMethod.Text) = 0 Then
            key = 0
        End If
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox13.Focus()
        End If
        ' The slash is added before "*" is handled. Because "*" is not a digit, it never gets a
        ' slash, and today's date then replaces the whole text.
        If key >= 48 And key <= 57 And (TextBox16.Text.Trim.Length = 2 Or TextBox16.Text.Trim.Length = 5) Then
            TextBox16.AppendText("/")
        End If
        If key = 42 Then
            Mensaje("Fecha de hoy cargada como fecha hasta")
            TextBox16.Text = Now.ToShortDateString
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency box. Only letters, including accented ones and ñ, digits, "/", "&amp;", "#", "@",
    ''' space, Backspace, Enter and "*" pass. Enter and "*" are acted on only after passing the
    ''' filter.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim validador As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(System.Windows.Forms.Keys.Back) & Chr(System.Windows.Forms.Keys.Enter) & " " & Chr(42)
        If InStr(validador, Chr(key), CompareMethod.Text) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then
                TxtMoneda1.Focus()
            End If
            If key = 42 Then
                ' The lookup fills Tag with CODMONEDA, which MonedaCotizacion later uses to fetch
                ' the rate.
                MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox13.Tag = MdBuscador.Campo_clave_tablas
                    TextBox13.Text = MdBuscador.Campo_numero_tablas
                    Label9.Text = MdBuscador.Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The rate box only moves focus to Mostrar on Enter. It does no character filtering here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            cmdMostrar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows walk the same ring as Enter: TextBox1, 2, 5, 6, 3, 4, 11, 12, 15, 16, 13,
    ''' TxtMoneda1, then back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda1.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox6.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox11.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox12.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox15.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox16.Focus()

            Case System.Windows.Forms.Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from the rate box wraps to TextBox1, and Up from TextBox1 wraps to here, which closes
    ''' the ring.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox13.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validation comes first. On any failure the method leaves before condiciones is rebuilt or
    ''' the report is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Not Validaciones() Then Exit Sub
        ArmarCondicion()
        Me.ControlCargaTransferencia()
    End Sub
    ''' <summary>
    ''' Builds condiciones as a chain of AND clauses. Origin branch, voucher type and transfer
    ''' number go through armar_condiciones_informe. Destination branch and dates are built inline,
    ''' and a subquery on TRANSFERENCIASDETALLE is always added last.
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Cleared first so clauses from an earlier run are not carried into this one.
        condiciones = ""
        ' CheckBox3 chooses between transfers with checked detail lines and transfers without them.
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "SO.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)

            ' An empty bound leaves that side open. For example, TextBox5 "3" with TextBox6 empty
            ' adds only "AND SD.NUMSUCURSAL >= '3' ". Single quotes in the text are doubled so
            ' they stay inside the SQL literal.
            If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND SD.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' " & "AND SD.NUMSUCURSAL <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND SD.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND SD.NUMSUCURSAL <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            End If
            ' Voucher type and transfer number ranges use the same helper as the origin branch,
            ' each with 10 and 0 as the last two arguments.
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "T.NUMTIPOCOMPRO", TextBox3, TextBox4, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "TRA.NUMTRANSFERENCIA", TextBox11, TextBox12, 10, 0)


            ' Both dates give an inclusive BETWEEN. Only one date gives a one-sided >= or <=. The
            ' dates go in as text cast to DATETIME, so the server reads them as written in the
            ' boxes.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TRA.FECHATRANSFERENCIA BETWEEN CAST(" & "'" & TextBox15.Text.Trim & "' AS DATETIME) AND CAST(" & "'" & TextBox16.Text.Trim & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND TRA.FECHATRANSFERENCIA >= CAST(" & "'" & TextBox15.Text.Trim & "'AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TRA.FECHATRANSFERENCIA <= CAST(" & "'" & TextBox16.Text.Trim & "' AS DATETIME) "
            End If

            ' Texto hides CheckBox1 and no code in this form checks it. So CheckBox3 decides whether
            ' at least one or zero detail lines with CODUSUARIOCHECK set are required.
            If CheckBox1.Checked = True Or CheckBox3.Checked = True Then
                ' The correlated subquery counts this transfer's detail lines that have a
                ' CODUSUARIOCHECK. The checked branch keeps transfers where that count is above
                ' zero.
                condiciones = condiciones + " AND (SELECT COUNT (*) " & _
                              " FROM TRANSFERENCIASDETALLE TR " & _
                              "WHERE TR.CODTRANSFERENCIA = TRA.CODTRANSFERENCIA " & _
                              " AND TR.CODUSUARIOCHECK IS NOT NULL) > 0 "
            Else
                ' The unchecked branch keeps only transfers where no detail line has
                ' CODUSUARIOCHECK set.
                condiciones = condiciones + " AND (SELECT COUNT (*) " & _
                              " FROM TRANSFERENCIASDETALLE TR " & _
                              "WHERE TR.CODTRANSFERENCIA = TRA.CODTRANSFERENCIA " & _
                              " AND TR.CODUSUARIOCHECK IS NOT NULL) = 0 "
            End If

    End Sub

    ''' <summary>
    ''' Checks run in order: each from/to range, then the dates, then currency, then rate. The first
    ''' failure shows a message, focuses the offending box and returns False. True is returned only
    ''' when a currency and a rate are both present.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' This compares the raw strings, not numbers. Under Option Compare Text case is also
            ' ignored, so for example "b" > "A" is True.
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
        ' Each filled date must parse with CDate. The parsed value is written back, so the box
        ' ends up in the standard short date form.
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
            ' Both dates are parsed again here, so an end date earlier than the start date is
            ' rejected.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        ' Currency is required. The rate is checked only once a currency is present.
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
    ''' When focus leaves a range box, the description label is refreshed from the table and the
    ''' from/to pair is checked again. Each helper's result goes through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label19, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label31, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label23, "NUMTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label35, "NUMTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    ''' <summary>
    ''' Normalises the start date through CDate and warns if it now falls after the end date. An
    ''' empty start date is left empty.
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
    ''' Normalises the end date the same way. An empty end date is refilled with today, so the end
    ''' date is never left blank once it has had focus.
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
    ''' After the currency code is checked, a non-empty code reloads its decimals and rate. An empty
    ''' code restores the default currency through MonedaPredeterminada.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox13, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If TextBox13.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub
    ''' <summary>
    ''' Copies CheckBox1's state into fecha_ingreso on every change.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            fecha_ingreso = True
        Else
            fecha_ingreso = False
        End If
    End Sub
    ''' <summary>
    ''' Binds the currency box and its label to the default currency returned by
    ''' sentFuncion.Predeterminado, with "PRIORIDAD" passed as the last argument. It then loads that
    ''' currency's decimals and rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Old bindings are cleared first. Adding a binding to a property that is already bound
            ' throws.
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            ' Tag is bound to CODMONEDA because MonedaCotizacion uses TextBox13.Tag, not the shown
            ' number, to look up the rate.
            TextBox13.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' The Catch swallows any error. This Finally check still warns the user when no
            ' default currency ended up in the box.
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the sell rate for the currency in TextBox13.Tag on the date in TextBox16 and puts it
    ''' into TxtMoneda1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            ' The binding copies Cotizacion1Venta from the first row into Text. Clearing it right
            ' after leaves that value as plain text, so typing a rate by hand does not write back
            ' to the DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            ' Unlike MonedaPredeterminada, a failure here is shown to the user as the full
            ' exception text.
            MsgBox(ex.ToString)
        Finally
            ' An empty rate after the lookup means none exists for that date, and the user is
            ' asked to enter one.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " " & ", por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate decimal settings. The rate box's decimals depend on the company-wide
    ''' setting from DecimalPrincipal. canDecimales depends on the chosen currency's own DECIMALES
    ''' column.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
        ' Only a DECIMALES value of exactly "0" gives zero places. Any other value falls back to
        ' Principal.CANDECIMALESIMPORTE.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox13.Text, Principal.EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
    End Sub

    ''' <summary>
    ''' Destination branch "from" box, with the same branch lookup as the origin boxes. Its
    ''' description goes to Label13.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox6.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label13.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Destination branch "to" box. Enter continues to the voucher type range at TextBox3.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox3.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label12.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The destination branch pair gets the same description refresh and range check as the origin
    ''' pair.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label13, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label12, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub
    ''' <summary>
    ''' TextBox5 and TextBox6 sit between TextBox2 and TextBox3 in the arrow-key ring.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox5.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

    End Sub
End Class
End Namespace
