' Collects the filter criteria for a transfer report: origin and destination branch ranges,
' voucher type range, transfer number range, a transfer date range, and the report currency with
' its exchange rate. Load styles the controls, clears the fields, sets captions and applies the
' window state and gradient colours saved in an XML settings file beside the assembly; Closing
' writes those same settings back. In each box Enter moves focus forward and '*' opens a lookup
' through MdBuscador, whose shared Campo_* values carry the pick back into the box's Tag, Text and
' description label. Mostrar runs Validaciones, then ArmarCondicion, which leaves the SQL filter
' fragment in condiciones, then ControlCargaTransferencia.
Option Compare Text
Imports BD.MdBuscador
Imports BD.Funcion
Imports funcion.Funcion
Imports bd.Configgsent
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports funcion.Sistema
Imports SentInformes.Informes
Namespace stock
Partial Public Class RangoAnuladasTransferencia
    Private SentInformes As New SentInformes.Informes()
    ''' <summary>
    ''' Helper instance used for the range checks, description lookups, the condition builder and
    ''' the currency queries below.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private condiciones As String = ""
    Private orden As String = ""
    Private existencia As Int64 = 0
    Private costo As Int64 = 0
    Private moneda_informe As Int64 = 0
    ''' <summary>
    ''' Mirrors CheckBox1, which Texto hides, so it stays False unless the check is changed from
    ''' code.
    ''' </summary>
    Private fecha_ingreso As Boolean = False
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to the settings file by the Closing
    ''' handler.
    ''' </summary>
    Private Color1, Color2 As String
    ''' <summary>
    ''' Decimal places for amounts in the chosen currency, set by DecimalMoneda: 0 when the
    ''' currency's DECIMALES is 0, otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Private canDecimales As Integer
    '********************************************************************************
    'Rutina:Horizontal
    'Descripcion: Procedimiento que cambiar de color la pantalla de acuerdo
    'a color seleccionado.
    '********************************************************************************

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh first so OnPaintBackground redraws with the new pair; the names are then kept in
        ' Color1 and Color2 for the Closing handler to save.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient running from TopLeftColor at the upper
    ''' left to BottomRightColor at the lower right. A zero-sized client area, as when the form is
    ''' minimized, makes the brush constructor throw; the empty Catch then leaves the background
    ''' unpainted instead of failing the paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using oLinearBrush As System.Drawing.Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(oLinearBrush, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub


    '********************************************************************************
    'Rutina:Resize
    'Descripcion: Procedimiento que Actualiza la pantalla si se cambio el tamaño.
    '********************************************************************************

    Private Sub ControlCargaTransferencia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is computed from ClientRectangle, so after a resize the whole form must be
        ' repainted, or newly exposed areas would show a gradient of the old size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies saved settings: window state and both gradient colours. It scans every child of
    ''' configuration/Usuario, acts only on add elements and matches their key attribute. Nothing is
    ''' caught here, so a missing file, a missing configuration or Usuario element, an add without a
    ''' key, or a matching add without a value raises an exception out of Load.
    ''' </summary>
    Public Sub Configuraciones()

        Dim indice As XmlNode
        ' se carga al archivo que contiene la tabla la ruta donde esta la aplicacion
        Dim elAssember As Assembly
        'asigno un archivo ejecutable a partir de este momento cualquier objeto ocurren en esta pestana
        elAssember = Assembly.GetExecutingAssembly
        'obtengo la ruta donde se esta ejecututando el archivo
        Dim sRuta As String
        sRuta = elAssember.Location
        Dim NombreArchivo As String
        NombreArchivo = sRuta
        ' Only the folder is kept, so the settings file is looked for next to the running assembly
        ' rather than in the working directory.
        NombreArchivo = Path.GetDirectoryName(sRuta)
        Dim ubicacion As New System.IO.FileInfo(NombreArchivo & "\ElriVo.xml")
        Dim Doc As New XmlDocument
        Doc.Load(ubicacion.FullName)
        For Each indice In Doc("configuration")("Usuario")
            If indice.Name = "add" Then
                If indice.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    ' Any value other than "1" restores the normal window state.
                    If indice.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If indice.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    ' Color.FromName does not throw on an unknown name; it returns a non-named
                    ' colour with ARGB value 0. A custom colour's Name, stored by ColorChanged, is
                    ' its hex ARGB text, which Funcion.AColor reads back as that colour.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(indice.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If indice.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(indice.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Mirror of Configuraciones, run when the form closes: the same file is loaded, the three
    ''' matching add entries get the current window state ("1" when maximized, "0" otherwise) and
    ''' the colour names from Color1 and Color2, and the document is saved over the file. Only keys
    ''' already present are updated; none are added. Like Configuraciones it has no error handling,
    ''' so a missing or malformed file raises during closing.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' se carga al archivo que contiene la tabla la ruta donde esta la aplicacion
        Dim elAssember As Assembly
        'asigno un archivo ejecutable a partir de este momento cualquier objeto ocurren en esta pestana
        elAssember = Assembly.GetExecutingAssembly
        'obtengo la ruta donde se esta ejecututando el archivo
        Dim sRuta As String
        sRuta = elAssember.Location
        Dim NombreArchivo As String
        NombreArchivo = sRuta
        NombreArchivo = Path.GetDirectoryName(sRuta)
        Dim ubicacion As New System.IO.FileInfo(NombreArchivo & "\ElriVo.xml")
        Dim Doc As New XmlDocument
        Doc.Load(ubicacion.FullName)
        Dim indice As XmlNode
        For Each indice In Doc("configuration")("Usuario")
            If indice.Name = "add" Then

                If indice.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        indice.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        indice.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If indice.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    indice.Attributes.GetNamedItem("value").Value = Color1
                End If
                If indice.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    indice.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Saving rewrites the whole file; entries this loop does not touch are written back as
        ' they were loaded.
        Doc.Save(ubicacion.FullName)
    End Sub


    '********************************************************************************
    'Rutina:Asignar eventos
    'Descripcion: Procedimiento que coloca los eventos a cada uno de los controles
    'que esten dentro de la pantalla.
    '********************************************************************************

    Private Sub AsignarEventos(ByVal elControl As Control)
        ' Styles the controls and hooks Escape-to-close. Font sizes are the shared TAMANO values
        ' plus a quarter point, and colours come from the CONCOLOR values split into red, green
        ' and blue by the helper. Only the direct children of the passed control are visited, with
        ' no recursion, so controls inside a GroupBox or panel get neither the style nor the
        ' Escape handler. The match is on the exact type name, so a subclass with another name
        ' keeps its designed look.
        Dim sent As New Funcion.Funcion
        Dim tam1 As Single = TAMANO1 + 0.25
        Dim tam2 As Single = TAMANO2 + 0.25
        Dim tam3 As Single = TAMANO3 + 0.25
        Dim tam4 As Single = TAMANO4 + 0.25
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each ctl As Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            ' Entry controls get size TAMANO1 and colour CONCOLOR1; CheckBox below shares the size
            ' but uses CONCOLOR4.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sent.ColorRed(CONCOLOR1), sent.ColorGreen(CONCOLOR1), sent.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sent.ColorRed(CONCOLOR2), sent.ColorGreen(CONCOLOR2), sent.ColorBlue(CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sent.ColorRed(CONCOLOR4), sent.ColorGreen(CONCOLOR4), sent.ColorBlue(CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sent.ColorRed(CONCOLOR3), sent.ColorGreen(CONCOLOR3), sent.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The typed character is compared with the Escape key code, 27, so pressing Esc in any
        ' hooked control closes the form, which also runs the Closing handler and saves the
        ' settings.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    '********************************************************************************
    'Rutina: Mensaje
    'Descripcion: Procedimiento que visualiza los mensajes, en una region
    'determinada de la pantalla
    '********************************************************************************

    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        ' "0" is the no-message result returned by the helper checks that the Validated handlers
        ' pass in, so it is skipped; any other text is shown in the popup, which is set to show
        ' and hide itself.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True


        End If
    End Sub

    '********************************************************************************
    'Rutina: Limpiar
    'Descripcion: Procedimiento que inicializa a blanco todas las cajas de texto.
    'Prepara la pantalla.
    '********************************************************************************

    Public Sub Limpiar()

        ' Clears the criteria boxes and description labels but not TextBox13 or TxtMoneda1, which
        ' MonedaPredeterminada below rebinds to the default currency and its rate.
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
        ' The to-date is refilled with today before MonedaPredeterminada runs, because the rate
        ' lookup it triggers reads TextBox16 for the date.
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        ' Zero means no lookup pick, so a key left by an earlier search is not taken as a new
        ' choice.
        MdBuscador.Campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub

    '********************************************************************************
    'Rutina: Texto
    'Descripcion: Procedimiento que coloca los textos a los componentes de la pantalla.
    'Fecha Modificacion: 25/07/2011
    '********************************************************************************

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
        CheckBox3.Text = "TODOS"
        CheckBox1.Text = "FECHA INGRESO"
        ' Hidden, so the user cannot change fecha_ingreso from this screen.
        CheckBox1.Visible = False
        ' The ampersand makes Alt+M and Alt+L access keys for the two buttons.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    Private Sub ControlCargaTransferencia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Order matters: styling first, then Limpiar, which already queries the default currency
        ' and its rate, then the captions, then the saved window state and colours; focus ends on
        ' Mostrar.
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub
    '********************************************************************************
    'Rutina:buscar_tabla
    'Descripcion: Procedimiento que desplega un formulario de busqueda y 
    'retorna el codigo, numero de codigo entre otros
    'Parametros de entrada: nombre_tabla,nombre_campo_descripcion,nombre_campo_codigo,nombre_campo_numcodigo,orden_busqueda
    'Parametros de salida: MdBuscador.Campo_clave_tablas
    '********************************************************************************
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Int64 = 0)
        ' Opens the BuscarCodigo dialog for the given table and leaves the chosen key in
        ' MdBuscador.Campo_clave_tablas. The key is zeroed first, so a cancelled dialog leaves 0,
        ' which callers test for. The table and column names are placed in the shared CodigoBus,
        ' NumCodigoBus, DescripcionBus and NombretablaBus variables before ShowDialog is called.
        Dim formularioBuscar As New BuscarCodigo
        Dim funcionBuscar As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        formularioBuscar.Text = nombre_tabla
        formularioBuscar.ShowDialog()

        If formularioBuscar.DialogResult = Windows.Forms.DialogResult.OK Then

            Dim resultado As parametros
            resultado = formularioBuscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = resultado.CodBuscar
        End If

        ' The dialog is disposed only after its result has been read.
        formularioBuscar.Dispose()


    End Sub

    ''' <summary>
    ''' Enter (13) moves to TextBox2; '*' (42) opens the branch lookup. A non-zero
    ''' Campo_clave_tablas means a row was chosen: its key goes to Tag, its number to Text and its
    ''' description to Label18. Setting KeyAscii to 0 and then Handled keeps the '*' from being
    ''' typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Same pattern for the upper origin branch. Enter goes on to TextBox5, so the Enter order is
    ''' 1, 2, 5, 6, 3, 4, 11, 12, 15, 16, 13, TxtMoneda1, then Mostrar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label30.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Voucher type range, lower end; the pick's description goes to Label19.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Voucher type range, upper end; Enter continues to the transfer number range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox11.Focus()
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label31.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Transfer number lookup. The description column is a SQL expression, CONVERT with style 103,
    ''' so the label shows the transfer's date as dd/mm/yyyy text instead of a name.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox12.Focus()
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Transferencia", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox11.Tag = MdBuscador.Campo_clave_tablas
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper end of the transfer number range; Enter continues to the from-date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox15.Focus()
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Transferencia", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox12.Tag = MdBuscador.Campo_clave_tablas
                TextBox12.Text = MdBuscador.Campo_numero_tablas
                Label35.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Date-from entry. Only '/', digits, '*', backspace, Enter and space get through; any other
    ''' key becomes 0 and is swallowed. '*' fills today's date. KeyPress runs before the character
    ''' is inserted, so when the text is 2 or 5 long a digit first appends a slash: after typing 1
    ''' and 2 the box holds "12", the third key 0 sees length 2, appends "/", and the 0 lands after
    ''' it, giving "12/0".
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox16.Focus()
        Dim Numeros As Object
        Numeros = "/0123456789*" + Chr(8S) + Chr(13S) + " "
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox16.Focus()
        If KeyAscii = 42 Then
            Mensaje("Fecha de hoy cargada como fecha desde")
            TextBox15.Text = Now.ToShortDateString()
            KeyAscii = 0
        End If
        'Valida que al escribir la fecha se le ponga el slash
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox15.Text.Trim.Length = 2 Or TextBox15.Text.Trim.Length = 5 Then
                TextBox15.AppendText("/")
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Date-to entry with the same key filter and slash insertion as TextBox15; here the slash
    ''' check comes before the '*' check, which changes nothing since 42 is not a digit. Enter moves
    ''' to the currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox13.Focus()
        Dim Numeros As Object
        Numeros = "/0123456789*" + Chr(8S) + Chr(13S) + " "
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox13.Focus()
        'Valida que al escribir la fecha se le ponga el slash
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox16.Text.Trim.Length = 2 Or TextBox16.Text.Trim.Length = 5 Then
                TextBox16.AppendText("/")
            End If
        End If
        If KeyAscii = 42 Then
            Mensaje("Fecha de hoy cargada como fecha hasta")
            TextBox16.Text = Now.ToShortDateString()
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Currency box. Accepted keys are letters including ñ and accented vowels, a few symbols,
    ''' digits, backspace, Enter, space and '*'; only accepted keys reach the Enter and lookup
    ''' branches, and everything else is swallowed. A pick puts the key in Tag, which
    ''' MonedaCotizacion later reads.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Dim Numeros As Object
        Numeros = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8S) + Chr(13S) + " *"
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda1.Focus()
            If KeyAscii = 42 Then

                MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")

                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox13.Tag = MdBuscador.Campo_clave_tablas
                    TextBox13.Text = MdBuscador.Campo_numero_tablas
                    Label9.Text = MdBuscador.Campo_descripcion_tablas

                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Enter on the rate moves to Mostrar; the key is not marked as handled.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()

    End Sub

    ''' <summary>
    ''' Up and Down walk the same cycle as Enter, in both directions; Up from this first box wraps
    ''' to TxtMoneda1, and Down from TxtMoneda1 wraps back here.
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
    ''' Nothing is built when a check fails, since Validaciones has already shown its message and
    ''' moved focus; ControlCargaTransferencia runs only after condiciones has been rebuilt.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then

            ArmarCondicion()

            ControlCargaTransferencia()

        End If

    End Sub
    Private Sub ArmarCondicion()
        condiciones = ""

        If Not CheckBox3.Checked Then
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "SO.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)

            ' Destination branch range: both ends, one end or neither may be given. Quotes are
            ' doubled so the text stays one SQL literal; for example, TextBox5 = 3 with TextBox6
            ' empty adds "AND SD.NUMSUCURSAL >= '3' ".
            If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length = 0 Then

            ElseIf TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND SD.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' " & "AND SD.NUMSUCURSAL <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            ElseIf TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND SD.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
            ElseIf TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND SD.NUMSUCURSAL <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            End If

            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "T.NUMTIPOCOMPRO", TextBox3, TextBox4, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "TRA.NUMTRANSFERENCIA", TextBox11, TextBox12, 10, 0)

            ' Date range on TRA.FECHATRANSFERENCIA, inclusive through BETWEEN when both ends are
            ' given. Validaciones has already rewritten each date through CDate, so the text is in
            ' the client's short date form, and the server's date settings decide how CAST reads
            ' it.
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length = 0 Then

            ElseIf TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TRA.FECHATRANSFERENCIA BETWEEN CAST('" & TextBox15.Text.Trim & "' AS DATETIME) AND CAST('" & TextBox16.Text.Trim & "' AS DATETIME) "
            ElseIf TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND TRA.FECHATRANSFERENCIA >= CAST('" & TextBox15.Text.Trim & "'AS DATETIME) "
            ElseIf TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TRA.FECHATRANSFERENCIA <= CAST('" & TextBox16.Text.Trim & "' AS DATETIME) "
            End If
        End If
    End Sub
    Public Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Numeric entries are compared as numbers, as the Validated check does.
            If sentFuncion.validacion_rango_informe(TextBox1, TextBox2) <> "0" Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return (False)
            End If
        End If


        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If sentFuncion.validacion_rango_informe(TextBox5, TextBox6) <> "0" Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return (False)
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If sentFuncion.validacion_rango_informe(TextBox3, TextBox4) <> "0" Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return (False)
            End If
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If sentFuncion.validacion_rango_informe(TextBox11, TextBox12) <> "0" Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return (False)
            End If
        End If
        ' Each date given is rewritten through CDate, so the box holds a normalized date, and text
        ' CDate cannot read throws and fails validation. The to-date is compared with the
        ' from-date only when both are present; equal dates pass.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch excp As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return (False)
                Finally
                End Try
            End If



            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch excp As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return (False)
                End Try
            End If


            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return (False)
                End If
            End If
        End If
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Return (False)
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return (False)
        End If

        Return (True)

    End Function

    ''' <summary>
    ''' On leaving the box the helper fills Label18 with the branch description and its message is
    ''' shown, then the range is rechecked against TextBox2; a "0" result from either call shows
    ''' nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    ''' <summary>
    ''' Same pair of checks for voucher types, with descriptions in Label19 and Label31.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label19, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label31, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    ''' <summary>
    ''' Transfer numbers use the same CONVERT date expression as the lookup for their description.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label23, "NUMTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label35, "NUMTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    ''' <summary>
    ''' Normalizes the from-date through CDate and, when a to-date exists, warns if the to-date is
    ''' earlier; unreadable text shows a message. Focus is moved back, but leaving the box is not
    ''' undone, since Validated runs after validation and cannot cancel.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If Not TextBox16.Text.Trim.Length = 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch excp As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same as the from-date handler, except that leaving the box empty puts today's date back, so
    ''' after this runs the to-date, which the rate lookup reads, is never blank.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If Not TextBox15.Text.Trim.Length = 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch excp As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try
        Else
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' The helper checks the typed currency code, and its message is shown unless it is "0". A
    ''' non-empty code then reloads decimals and rate; an empty box falls back to the default
    ''' currency, which reloads both as well.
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

    ''' <summary>
    ''' Keeps fecha_ingreso in step with the hidden checkbox.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            fecha_ingreso = True

        Else
            fecha_ingreso = False
        End If

    End Sub
    ''' <summary>
    ''' Loads the default currency, chosen by PRIORIDAD, and binds DESMONEDA to Label9, NUMMONEDA to
    ''' TextBox13.Text and CODMONEDA to TextBox13.Tag. The paths expect the first table to be named
    ''' Table, and the bindings show its current row. Old bindings are cleared first, because adding
    ''' a second binding for the same property throws. Any error is swallowed; the Finally warns
    ''' when no currency ended up in the box.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try

            Dim dsMoneda As New DataSet
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()

            Label9.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))

            ' Decimals before rate, both using the currency just bound.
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
    ''' Fetches the rate for the currency key in TextBox13.Tag on the to-date in TextBox16 and
    ''' copies Cotizacion1Venta into TxtMoneda1. The binding is added and cleared at once: adding it
    ''' pushes the value into Text, and clearing it leaves that text as a plain editable value that
    ''' no longer follows the DataSet. An error is shown in full in a message box; the Finally warns
    ''' when no rate was found.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            ' This local ds hides the form's ds field, which is left untouched.
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, CType(TextBox13.Tag, Int64), TextBox16.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets two decimal counts: TxtMoneda1's decimals from DecimalPrincipal for EmpCodigo (0 when
    ''' it is False, else CANDECIMALESIMPORTE), and canDecimales from the DECIMALES column of the
    ''' currency whose number is in TextBox13, with the same choice of 0 or CANDECIMALESIMPORTE.
    ''' TextBox13 must already hold the currency number.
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

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Lower destination branch; the pick's description goes to Label13 and Enter moves to
    ''' TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label13.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Upper destination branch; Enter continues to the voucher type range at TextBox3.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label12.Text = MdBuscador.Campo_descripcion_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Destination branch pair, checked the same way as the origin pair.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label13, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label12, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))


    End Sub

    ''' <summary>
    ''' The destination boxes sit between TextBox2 and TextBox3 in the Up/Down cycle.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub
End Class
End Namespace
